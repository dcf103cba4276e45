Namespace capadatos.samm_datos

    ''' <summary>
    ''' Required fields of the document forms (table config_doc_camposRequeridos): one row per
    ''' field key (columna) and document type. The forms reach it as camposRequeridosSol,
    ''' camposRequeridosEntrada and camposRequeridosAlqui (project imports of src/obtetor.vbproj).
    ''' </summary>
    Public NotInheritable Class config_doc_camposRequeridos

        Private Sub New()
        End Sub

        ''' <summary>The active rows of a document type: columna (String) and requerido (Boolean).</summary>
        Public Shared Function f_dtt_document(ByVal p_int_idTipoDocumento As Integer) As DataTable
            Dim v_dtt As New DataTable
            v_dtt.Columns.Add("columna", GetType(String))
            v_dtt.Columns.Add("requerido", GetType(Boolean))
            For Each v_row As DataRow In Conexion.f_dtt_consultar("select columna, requerido from view_config_doc_camposRequeridos where active=1 and id_tipoDocumento=@p0", p_int_idTipoDocumento).Rows
                v_dtt.Rows.Add(v_row("columna"), Convert.ToBoolean(v_row("requerido"), CultureInfo.InvariantCulture))
            Next
            Return v_dtt
        End Function

    End Class

End Namespace
