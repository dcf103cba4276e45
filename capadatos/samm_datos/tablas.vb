Namespace capadatos.samm_datos

    ''' <summary>The database's tables and views, and free SQL run for the taxonomy checks.</summary>
    Public Class tablas

        ''' <summary>
        ''' Tables and views of the database in column "tabla" (and "tipo": BASE TABLE / VIEW).
        ''' True: tables only; False: views only; UseDefault: both.
        ''' </summary>
        Public Shared Function f_dtt_tablas(p_tri_tablas As TriState) As DataTable
            Dim v_str_sql As String = "select table_name as tabla, table_type as tipo from information_schema.tables where table_schema = database()"
            If p_tri_tablas = TriState.True Then
                v_str_sql &= " and table_type = 'BASE TABLE'"
            ElseIf p_tri_tablas = TriState.False Then
                v_str_sql &= " and table_type = 'VIEW'"
            End If
            Return Conexion.f_dtt_consultar(v_str_sql & " order by table_name")
        End Function

        ''' <summary>Runs the given SQL; Nothing when it fails.</summary>
        Public Shared Function f_dtt_ejecutarcomando(p_str_sql As String) As DataTable
            Try
                Return Conexion.f_dtt_consultar(p_str_sql)
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' The ids and the main column of the rows of a table that the filter selects
        ''' (select id, columna from tabla where filtro); Nothing when it fails.
        ''' </summary>
        Public Shared Function f_dtt_tablasIDAE(p_str_tabla As String, p_str_columna As String, p_str_filtro As String) As DataTable
            Dim v_str_sql As String = "select id, " & p_str_columna & " from " & p_str_tabla
            If If(p_str_filtro, "").Trim() <> "" Then v_str_sql &= " where " & p_str_filtro
            Return f_dtt_ejecutarcomando(v_str_sql)
        End Function

    End Class

End Namespace
