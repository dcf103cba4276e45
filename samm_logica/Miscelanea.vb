Namespace samm_logica

    ''' <summary>Helpers over tables and id lists.</summary>
    Public NotInheritable Class Miscelanea

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The values of a column joined with the separator, with no quotes, spaces or trailing
        ''' separator: ids 5 and 9 give "5,9"; an empty table gives "".
        ''' </summary>
        Public Shared Function f_str_campoToComas(ByVal p_dtt As DataTable, ByVal p_str_columna As String, Optional ByVal p_str_separador As String = ",") As String
            Return String.Join(p_str_separador, p_dtt.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(p_str_columna), CultureInfo.InvariantCulture)))
        End Function

        ''' <summary>True when the type is DBNull (the type of a NULL cell).</summary>
        Public Shared Function f_bol_esDBNULL(ByVal p_type As Type) As Boolean
            Return p_type Is GetType(DBNull)
        End Function

        ''' <summary>The ids of a comma list ("3,7" gives {3, 7}); empty entries are skipped, so "" gives an empty list.</summary>
        Public Shared Function f_intV_crearLista(ByVal p_str_lista As String) As Integer()
            If p_str_lista Is Nothing Then Return New Integer() {}
            Return p_str_lista.Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").Select(Function(s) Integer.Parse(s, CultureInfo.InvariantCulture)).ToArray()
        End Function

    End Class

End Namespace
