Namespace capadatos.samm_datos

    ''' <summary>State of a document type (table doc_estadoTipoDocumento; code NUE = new, CER = closed).</summary>
    <Serializable>
    Public Class doc_estadoTipoDocumento
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_estadoTipoDocumento"
            End Get
        End Property

        Public Property a_str_estadoTipoDocumento_codigo As String

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
