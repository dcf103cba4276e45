Namespace capadatos.samm_datos

    ''' <summary>Names the column of a property whose column name is not its plain suffix (e.g. "documento.entrada").</summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False, Inherited:=True)>
    Public NotInheritable Class Columna
        Inherits Attribute
        Public ReadOnly Property a_str_columna As String
        Public Sub New(p_str_columna As String)
            a_str_columna = p_str_columna
        End Sub
    End Class

    ''' <summary>
    ''' Marks a display text (*_aux) that is not a column: f_str_enlazarAuxiliares fills it with
    ''' column p_str_columna of table p_str_tabla for the id held by property p_str_propiedadId.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False, Inherited:=True)>
    Public NotInheritable Class Auxiliar
        Inherits Attribute
        Public ReadOnly Property a_str_tabla As String
        Public ReadOnly Property a_str_columna As String
        Public ReadOnly Property a_str_propiedadId As String
        Public Sub New(p_str_tabla As String, p_str_columna As String, p_str_propiedadId As String)
            a_str_tabla = p_str_tabla
            a_str_columna = p_str_columna
            a_str_propiedadId = p_str_propiedadId
        End Sub
    End Class

    ''' <summary>Marks a property that is not a column.</summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False, Inherited:=True)>
    Public NotInheritable Class SinColumna
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Base of every entity: loads, inserts and updates its row by reflection. A property
    ''' a_&lt;int|str|bol|dbl|dat&gt;_&lt;name&gt; maps to column &lt;name&gt; (or to its Columna attribute).
    ''' Each class that overrides f_str_tabla owns a table: the properties it declares go to that
    ''' table, those of its parent to the parent's table, all rows sharing the same id.
    ''' Every table holds id, eid (company), uid (licence string stored on insert) and active.
    ''' Derived classes must not give their properties initial values (defaults are set here).
    ''' </summary>
    <Serializable>
    Public MustInherit Class entidad

        Protected MustOverride ReadOnly Property f_str_tabla As String

        Public Property a_int_id As Integer
        Public Property a_bol_active As Boolean

        Private m_str_uid As String = ""
        Protected m_int_idUsuario As Integer

        Public Shared ReadOnly s_dat_fechaVacia As Date = #1/1/1900#

        Protected Sub New()
            s_valoresIniciales()
        End Sub

        ' Defaults: "" for texts, #1/1/1900# for dates, 0 / False otherwise; active on.
        Private Sub s_valoresIniciales()
            For Each v_pro As PropertyInfo In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If Not v_pro.CanWrite OrElse v_pro.GetIndexParameters().Length > 0 Then Continue For
                If v_pro.PropertyType Is GetType(String) Then
                    v_pro.SetValue(Me, "", Nothing)
                ElseIf v_pro.PropertyType Is GetType(Date) Then
                    v_pro.SetValue(Me, s_dat_fechaVacia, Nothing)
                ElseIf v_pro.PropertyType.IsValueType Then
                    v_pro.SetValue(Me, Activator.CreateInstance(v_pro.PropertyType), Nothing)
                End If
            Next
            m_str_uid = ""
            a_bol_active = True
        End Sub

        ''' <summary>id &gt; 0 loads the row (a_int_id = 0 when it does not exist); otherwise a blank entity.</summary>
        Protected Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            Me.New()
            m_int_idUsuario = p_int_idUsuario
            If p_int_id > 0 Then s_cargar(p_int_id)
        End Sub

        ''' <summary>The uid stored with the row (the licence string of its insert).</summary>
        Public Function f_str_getUid() As String
            Return m_str_uid
        End Function

#Region "Mapping"

        <Serializable>
        Private NotInheritable Class nivel
            Public str_tabla As String
            Public lst_columnas As New List(Of KeyValuePair(Of PropertyInfo, String))
        End Class

        Private Shared ReadOnly s_dic_niveles As New Dictionary(Of Type, List(Of nivel))
        Private Shared ReadOnly s_rgx_propiedad As New Regex("^a_(int|str|bol|dbl|dat)_(.+)$", RegexOptions.IgnoreCase)

        ' Tables of the type, from the top parent down, each with its columns.
        Private Function f_lst_niveles() As List(Of nivel)
            Dim v_typ As Type = Me.GetType()
            SyncLock s_dic_niveles
                Dim v_lst As List(Of nivel) = Nothing
                If s_dic_niveles.TryGetValue(v_typ, v_lst) Then Return v_lst
                Dim v_lst_tipos As New List(Of Type)
                Dim t As Type = v_typ
                While t IsNot Nothing AndAlso t IsNot GetType(entidad)
                    v_lst_tipos.Insert(0, t)
                    t = t.BaseType
                End While
                v_lst = New List(Of nivel)
                Dim v_niv As nivel = Nothing
                For Each v_typNivel As Type In v_lst_tipos
                    Dim v_pro_tabla As PropertyInfo = v_typNivel.GetProperty("f_str_tabla", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                    If v_pro_tabla IsNot Nothing OrElse v_niv Is Nothing Then
                        v_niv = New nivel With {.str_tabla = f_str_tablaDeTipo(v_typNivel)}
                        v_lst.Add(v_niv)
                    End If
                    For Each v_pro As PropertyInfo In v_typNivel.GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                        Dim v_str_columna As String = f_str_columnaDe(v_pro)
                        If v_str_columna <> "" Then v_niv.lst_columnas.Add(New KeyValuePair(Of PropertyInfo, String)(v_pro, v_str_columna))
                    Next
                Next
                s_dic_niveles(v_typ) = v_lst
                Return v_lst
            End SyncLock
        End Function

        ' The table a type names (its own override of f_str_tabla, read on a bare instance of it).
        Private Function f_str_tablaDeTipo(p_typ As Type) As String
            If p_typ Is Me.GetType() Then Return f_str_tabla
#If NETFRAMEWORK Then
            Dim v_obj As entidad = CType(System.Runtime.Serialization.FormatterServices.GetUninitializedObject(p_typ), entidad)
#Else
            Dim v_obj As entidad = CType(System.Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(p_typ), entidad)
#End If
            Return v_obj.f_str_tabla
        End Function

        Private Shared Function f_str_columnaDe(p_pro As PropertyInfo) As String
            If Not p_pro.CanRead OrElse Not p_pro.CanWrite OrElse p_pro.GetIndexParameters().Length > 0 Then Return ""
            If p_pro.IsDefined(GetType(SinColumna), True) OrElse p_pro.IsDefined(GetType(Auxiliar), True) Then Return ""
            Dim v_atr As Columna = CType(Attribute.GetCustomAttribute(p_pro, GetType(Columna), True), Columna)
            If v_atr IsNot Nothing Then Return v_atr.a_str_columna
            Dim v_mat As Match = s_rgx_propiedad.Match(p_pro.Name)
            If Not v_mat.Success OrElse p_pro.Name.EndsWith("_aux", StringComparison.OrdinalIgnoreCase) Then Return ""
            Return v_mat.Groups(2).Value
        End Function

        Private Shared Function f_str_nombre(p_str As String) As String
            Return "`" & p_str.Replace("`", "``") & "`"
        End Function

        Private Shared Function f_obj_convertir(p_obj As Object, p_typ As Type) As Object
            If p_obj Is Nothing OrElse TypeOf p_obj Is DBNull Then
                If p_typ Is GetType(String) Then Return ""
                If p_typ Is GetType(Date) Then Return s_dat_fechaVacia
                Return Activator.CreateInstance(p_typ)
            End If
            If p_typ Is GetType(String) Then Return Convert.ToString(p_obj, CultureInfo.InvariantCulture)
            If p_typ Is GetType(Boolean) Then
                If TypeOf p_obj Is Byte() Then Return CType(p_obj, Byte()).Any(Function(b) b <> 0)
                Return Convert.ToBoolean(p_obj, CultureInfo.InvariantCulture)
            End If
            If p_typ Is GetType(Date) Then
                Dim v_dat As Date = Convert.ToDateTime(p_obj, CultureInfo.InvariantCulture)
                Return If(v_dat = Date.MinValue, s_dat_fechaVacia, v_dat)
            End If
            Return Convert.ChangeType(p_obj, p_typ, CultureInfo.InvariantCulture)
        End Function

        ' Value written for a property: text for strings (never NULL), Date.MinValue as the empty
        ' date (as it is read back), the value otherwise.
        Private Function f_obj_valor(p_pro As PropertyInfo) As Object
            Dim v_obj As Object = p_pro.GetValue(Me, Nothing)
            If v_obj Is Nothing AndAlso p_pro.PropertyType Is GetType(String) Then Return ""
            If TypeOf v_obj Is Date AndAlso CDate(v_obj) = Date.MinValue Then Return s_dat_fechaVacia
            Return v_obj
        End Function

        Friend Shared Function f_obj_empresa(p_str_empresa As String) As Object
            If String.IsNullOrEmpty(p_str_empresa) OrElse p_str_empresa.Trim() = "" Then Return DBNull.Value
            Dim v_int As Integer
            If Integer.TryParse(p_str_empresa.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, v_int) Then Return v_int
            Return p_str_empresa
        End Function

#End Region

#Region "Connection / transaction"

        ''' <summary>
        ''' Runs p_sub on the transaction given (its connection), or on a new connection and
        ''' transaction committed at the end. "" = done, else the error text (rolled back).
        ''' </summary>
        Protected Friend Shared Function f_str_enTransaccion(p_trn As System.Data.Common.DbTransaction, p_sub As Action(Of MySqlConnection, MySqlTransaction)) As String
            Try
                If p_trn IsNot Nothing Then
                    Dim v_trn As MySqlTransaction = CType(p_trn, MySqlTransaction)
                    p_sub(v_trn.Connection, v_trn)
                    Return ""
                End If
                Using v_con As MySqlConnection = Conexion.f_con_abrir()
                    Using v_trn As MySqlTransaction = v_con.BeginTransaction()
                        p_sub(v_con, v_trn)
                        v_trn.Commit()
                    End Using
                End Using
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

#End Region

#Region "CRUD"

        Private Sub s_cargar(p_int_id As Integer)
            Dim v_lst As List(Of nivel) = f_lst_niveles()
            Using v_con As MySqlConnection = Conexion.f_con_abrir()
                Dim v_bol_primero As Boolean = True
                For Each v_niv As nivel In v_lst
                    Dim v_dtt As DataTable = Conexion.f_dtt_consultar(v_con, Nothing, "select * from " & f_str_nombre(v_niv.str_tabla) & " where id=@p0", p_int_id)
                    If v_dtt.Rows.Count = 0 Then
                        ' Not found (or not of this subtype): a blank entity.
                        s_valoresIniciales()
                        Return
                    End If
                    Dim v_row As DataRow = v_dtt.Rows(0)
                    If v_bol_primero Then
                        If v_dtt.Columns.Contains("uid") Then m_str_uid = CStr(f_obj_convertir(v_row("uid"), GetType(String)))
                        If v_dtt.Columns.Contains("active") Then a_bol_active = CBool(f_obj_convertir(v_row("active"), GetType(Boolean)))
                        v_bol_primero = False
                    End If
                    For Each v_par As KeyValuePair(Of PropertyInfo, String) In v_niv.lst_columnas
                        If v_dtt.Columns.Contains(v_par.Value) Then
                            v_par.Key.SetValue(Me, f_obj_convertir(v_row(v_par.Value), v_par.Key.PropertyType), Nothing)
                        End If
                    Next
                Next
            End Using
            a_int_id = p_int_id
        End Sub

        ''' <summary>
        ''' Inserts a NEW row (in every table of the entity, one transaction), storing company
        ''' (eid) and licence (uid); sets a_int_id. "" = done, else the error text.
        ''' </summary>
        Public Overridable Function f_strInsertar(p_str_licencia As String, p_str_empresa As String, Optional p_trn As System.Data.Common.DbTransaction = Nothing) As String
            Dim v_lst As List(Of nivel)
            Try
                v_lst = f_lst_niveles()
            Catch ex As Exception
                Return ex.Message
            End Try
            Dim v_int_id As Integer = 0
            Dim v_str_uid As String = If(p_str_licencia, "")
            Dim v_str_error As String = f_str_enTransaccion(p_trn,
                Sub(v_con As MySqlConnection, v_trn As MySqlTransaction)
                    For Each v_niv As nivel In v_lst
                        Dim v_lst_cols As New List(Of String)
                        Dim v_lst_vals As New List(Of Object)
                        If v_int_id <> 0 Then
                            v_lst_cols.Add("id") : v_lst_vals.Add(v_int_id)
                        End If
                        v_lst_cols.Add("eid") : v_lst_vals.Add(f_obj_empresa(p_str_empresa))
                        v_lst_cols.Add("uid") : v_lst_vals.Add(v_str_uid)
                        v_lst_cols.Add("active") : v_lst_vals.Add(a_bol_active)
                        For Each v_par As KeyValuePair(Of PropertyInfo, String) In v_niv.lst_columnas
                            v_lst_cols.Add(v_par.Value) : v_lst_vals.Add(f_obj_valor(v_par.Key))
                        Next
                        Dim v_str_sql As String = "insert into " & f_str_nombre(v_niv.str_tabla) & " (" &
                            String.Join(", ", v_lst_cols.Select(Function(c) f_str_nombre(c))) & ") values (" &
                            String.Join(", ", Enumerable.Range(0, v_lst_cols.Count).Select(Function(i) "@p" & i)) & ")"
                        Conexion.f_int_ejecutar(v_con, v_trn, v_str_sql, v_lst_vals.ToArray())
                        If v_int_id = 0 Then
                            v_int_id = Convert.ToInt32(Conexion.f_obj_escalar(v_con, v_trn, "select LAST_INSERT_ID()"))
                        End If
                    Next
                End Sub)
            If v_str_error <> "" Then Return v_str_error
            a_int_id = v_int_id
            m_str_uid = v_str_uid
            Return ""
        End Function

        ''' <summary>Writes the properties and a_bol_active into every table of the entity. "" = done, else the error text.</summary>
        Public Overridable Function f_strActualizar(Optional p_trn As System.Data.Common.DbTransaction = Nothing) As String
            Dim v_lst As List(Of nivel)
            Try
                v_lst = f_lst_niveles()
            Catch ex As Exception
                Return ex.Message
            End Try
            Dim v_int_id As Integer = a_int_id
            Dim v_bol_existe As Boolean = True
            Dim v_str_error As String = f_str_enTransaccion(p_trn,
                Sub(v_con As MySqlConnection, v_trn As MySqlTransaction)
                    Dim v_bol_primero As Boolean = True
                    For Each v_niv As nivel In v_lst
                        Dim v_lst_sets As New List(Of String)
                        Dim v_lst_vals As New List(Of Object)
                        v_lst_sets.Add("`active`=@p0") : v_lst_vals.Add(a_bol_active)
                        For Each v_par As KeyValuePair(Of PropertyInfo, String) In v_niv.lst_columnas
                            v_lst_sets.Add(f_str_nombre(v_par.Value) & "=@p" & v_lst_vals.Count)
                            v_lst_vals.Add(f_obj_valor(v_par.Key))
                        Next
                        v_lst_vals.Add(v_int_id)
                        Dim v_int_filas As Integer = Conexion.f_int_ejecutar(v_con, v_trn, "update " & f_str_nombre(v_niv.str_tabla) & " set " &
                            String.Join(", ", v_lst_sets) & " where id=@p" & (v_lst_vals.Count - 1), v_lst_vals.ToArray())
                        If v_bol_primero AndAlso v_int_filas = 0 Then
                            v_bol_existe = False
                            Return
                        End If
                        v_bol_primero = False
                    Next
                End Sub)
            If v_str_error <> "" Then Return v_str_error
            If Not v_bol_existe Then Return "No existe el registro " & v_int_id & " en " & f_str_tabla
            Return ""
        End Function

        ''' <summary>
        ''' Fills every Auxiliar (*_aux) property with the name of the row its id points to ("" when
        ''' none). "" = done, else the text of the first error (the other properties are still filled).
        ''' </summary>
        Public Overridable Function f_str_enlazarAuxiliares() As String
            Dim v_str_error As String = ""
            Dim v_typ As Type = Me.GetType()
            Dim v_con As MySqlConnection = Nothing
            Try
                For Each v_pro As PropertyInfo In v_typ.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                    Dim v_atr As Auxiliar = CType(Attribute.GetCustomAttribute(v_pro, GetType(Auxiliar), True), Auxiliar)
                    If v_atr Is Nothing OrElse Not v_pro.CanWrite Then Continue For
                    Dim v_str_texto As String = ""
                    Try
                        Dim v_pro_id As PropertyInfo = v_typ.GetProperty(v_atr.a_str_propiedadId, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                        Dim v_int_id As Integer = If(v_pro_id Is Nothing, 0, Convert.ToInt32(v_pro_id.GetValue(Me, Nothing)))
                        If v_int_id <> 0 Then
                            If v_con Is Nothing Then v_con = Conexion.f_con_abrir()
                            Dim v_obj As Object = Conexion.f_obj_escalar(v_con, Nothing, "select " & f_str_nombre(v_atr.a_str_columna) & " from " & f_str_nombre(v_atr.a_str_tabla) & " where id=@p0", v_int_id)
                            v_str_texto = CStr(f_obj_convertir(v_obj, GetType(String)))
                        End If
                    Catch ex As Exception
                        If v_str_error = "" Then v_str_error = ex.Message
                    End Try
                    v_pro.SetValue(Me, v_str_texto, Nothing)
                Next
            Finally
                If v_con IsNot Nothing Then v_con.Dispose()
            End Try
            Return v_str_error
        End Function

        ''' <summary>
        ''' select &lt;campos or *&gt; from view_&lt;tabla with . as _&gt; where (filtro) [and eid=empresa] [order by orden].
        ''' The filter, field list and order are SQL of the caller (adapted by Conexion); the company is a parameter.
        ''' </summary>
        Protected Shared Function f_dtt_vista(p_str_tabla As String, p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Dim v_str_campos As String = If(p_str_campos, "").Trim()
            Dim v_str_sql As String = "select " & If(v_str_campos = "", "*", v_str_campos) & " from " & f_str_nombre("view_" & p_str_tabla.Replace(".", "_"))
            Dim v_lst_condiciones As New List(Of String)
            If If(p_str_filtro, "").Trim() <> "" Then v_lst_condiciones.Add("(" & p_str_filtro & ")")
            Dim v_lst_vals As New List(Of Object)
            If Not String.IsNullOrEmpty(p_str_empresa) AndAlso p_str_empresa.Trim() <> "" Then
                v_lst_condiciones.Add("eid=@p0")
                v_lst_vals.Add(f_obj_empresa(p_str_empresa))
            End If
            If v_lst_condiciones.Count > 0 Then v_str_sql &= " where " & String.Join(" and ", v_lst_condiciones)
            If If(p_str_orden, "").Trim() <> "" Then v_str_sql &= " order by " & p_str_orden
            Return Conexion.f_dtt_consultar(v_str_sql, v_lst_vals.ToArray())
        End Function

#End Region

    End Class

End Namespace
