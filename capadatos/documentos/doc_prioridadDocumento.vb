Namespace capadatos.samm_datos

    ''' <summary>
    ''' Priority of a document type (table doc_prioridadDocumento): tiempoRespuesta is the number
    ''' of hours from the document date to its deadline.
    ''' </summary>
    <Serializable>
    Public Class doc_prioridadDocumento
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_prioridadDocumento"
            End Get
        End Property

        Public Property a_str_prioridadDocumento_codigo As String
        Public Property a_int_tiempoRespuesta As Integer

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the priority p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

        Public Shared Function f_dttdoc_prioridadDocumentos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("doc_prioridadDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
