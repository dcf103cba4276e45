Namespace capadatos.samm_datos

    ''' <summary>Priority offered for a subtype (table doc_prioridadSubtipoDocumento).</summary>
    <Serializable>
    Public Class doc_prioridadSubtipoDocumento
        Inherits entidad

        ''' <summary>
        ''' The table this class reads, passed below as the view name.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_prioridadSubtipoDocumento"
            End Get
        End Property

        ''' <summary>
        ''' Passes the table name and the caller's filter, order, field list and company unchanged
        ''' to the inherited f_dtt_vista, and returns its DataTable as is.
        ''' </summary>
        Public Shared Function f_dttdoc_prioridadSubtipoDocumentos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("doc_prioridadSubtipoDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
