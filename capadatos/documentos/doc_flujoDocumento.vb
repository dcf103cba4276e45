Namespace capadatos.samm_datos

    ''' <summary>
    ''' Step of the document flow (table doc_flujoDocumento): subtype destino may be created from
    ''' a document of subtype and state origen (0/0 = from nothing).
    ''' </summary>
    <Serializable>
    Public Class doc_flujoDocumento
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_flujoDocumento"
            End Get
        End Property

        Public Shared Function f_dttdoc_flujoDocumentos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("doc_flujoDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
