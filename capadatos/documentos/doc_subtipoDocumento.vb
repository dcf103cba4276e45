Namespace capadatos.samm_datos

    ''' <summary>Document subtype (table doc_subtipoDocumento), with the numbering prefix of its documents.</summary>
    <Serializable>
    Public Class doc_subtipoDocumento
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_subtipoDocumento"
            End Get
        End Property

        Public Property a_str_subtipoDocumento As String
        Public Property a_str_prefijo As String
        ''' <summary>A new document of the subtype takes the requester from the signed-in user.</summary>
        Public Property a_bol_cargarSolicitante As Boolean
        ''' <summary>A rental of the subtype returns its equipment.</summary>
        Public Property a_bol_ejecutaDevolucion As Boolean

        ''' <summary>id &gt; 0 loads the subtype; 0 or -1 (nothing picked) gives a blank one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the subtype p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

        Public Shared Function f_dttdoc_subtipoDocumentos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("doc_subtipoDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
