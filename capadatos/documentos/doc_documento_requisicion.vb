Namespace capadatos.samm_datos

    ''' <summary>Requisition (document type 6): doc_documento plus table doc_documento.requisicion.</summary>
    <Serializable>
    Public Class doc_documento_requisicion
        Inherits doc_documento

        ''' <summary>
        ''' The requisition's own columns live in this table, sharing the id of its doc_documento
        ''' row.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.requisicion"
            End Get
        End Property

        Public Property a_int_id_sucursal As Integer
        Public Property a_str_solicitante As String
        Public Property a_str_asunto As String
        Public Property a_str_telefonoEntrega As String
        Public Property a_str_direccionEntrega As String

        ''' <summary>Loads the requisition p_int_id (0 gives a new one).</summary>
        Public Sub New(p_int_id As Integer)
            ' No user is passed, so the base receives 0; type 6 is set only when a_int_id remains
            ' 0 after loading, that is, for a new requisition.
            MyBase.New(p_int_id, 0, 6)
        End Sub

    End Class

End Namespace
