Namespace capadatos.samm_datos

    ''' <summary>Columns of a table or view of the database.</summary>
    Public Class columnas

        ''' <summary>The columns of the table in column "columna" (and "tipo": the data type), in their order.</summary>
        Public Shared Function f_dtt_columnas(p_str_tabla As String) As DataTable
            Return Conexion.f_dtt_consultar("select column_name as columna, data_type as tipo from information_schema.columns where table_schema = database() and table_name = @p0 order by ordinal_position", If(p_str_tabla, "").Replace("[", "").Replace("]", ""))
        End Function

    End Class

End Namespace
