Namespace samm_logica

    ''' <summary>Small conversions shared by the classes of this layer (values read from or bound to SQL).</summary>
    Friend Module mod_datos

        ''' <summary>Integer value of a scalar or cell; 0 for Nothing, DBNull or text that is not a number.</summary>
        Friend Function f_int_valor(ByVal p_obj As Object) As Integer
            If p_obj Is Nothing OrElse TypeOf p_obj Is DBNull Then Return 0
            Dim v_dbl As Double
            If Double.TryParse(Convert.ToString(p_obj, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, v_dbl) Then Return CInt(v_dbl)
            Return 0
        End Function

        ''' <summary>Boolean value of a bit cell (BIT(1) may come back as bytes); False for Nothing or DBNull.</summary>
        Friend Function f_bol_valor(ByVal p_obj As Object) As Boolean
            If p_obj Is Nothing OrElse TypeOf p_obj Is DBNull Then Return False
            If TypeOf p_obj Is Byte() Then Return CType(p_obj, Byte()).Any(Function(b) b <> 0)
            If TypeOf p_obj Is String Then Return CStr(p_obj) = "1" OrElse String.Equals(CStr(p_obj), "true", StringComparison.OrdinalIgnoreCase)
            Return Convert.ToBoolean(p_obj, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Company id as bound to an eid column: its number, or DBNull when there is none ("").</summary>
        Friend Function f_obj_empresa(ByVal p_str_empresa As String) As Object
            If String.IsNullOrEmpty(p_str_empresa) OrElse p_str_empresa.Trim() = "" Then Return DBNull.Value
            Dim v_int As Integer
            If Integer.TryParse(p_str_empresa.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, v_int) Then Return v_int
            Return p_str_empresa.Trim()
        End Function

        ''' <summary>The company (eid) a row of a table was stored with, as text ("" when none).</summary>
        Friend Function f_str_empresaDe(ByVal p_str_tabla As String, ByVal p_int_id As Integer) As String
            Dim v_obj As Object = Conexion.f_obj_escalar("select eid from `" & p_str_tabla & "` where id=@p0", p_int_id)
            If v_obj Is Nothing OrElse TypeOf v_obj Is DBNull Then Return ""
            Return Convert.ToString(v_obj, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
