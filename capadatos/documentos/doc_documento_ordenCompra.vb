Namespace capadatos.samm_datos

    ''' <summary>Purchase order (document type 7): doc_documento plus table doc_documento.ordenCompra.</summary>
    <Serializable>
    Public Class doc_documento_ordenCompra
        Inherits doc_documento

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.ordenCompra"
            End Get
        End Property

        Public Property a_str_solicitante As String
        Public Property a_str_asunto As String
        Public Property a_str_telefonoEntrega As String
        Public Property a_str_direccionEntrega As String

        ''' <summary>Loads the purchase order p_int_id (0 gives a new one).</summary>
        Public Sub New(p_int_id As Integer)
            MyBase.New(p_int_id, 0, 7)
        End Sub

    End Class

End Namespace
