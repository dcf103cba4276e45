Namespace capadatos.samm_datos

    ''' <summary>Incoming document (document type 5): doc_documento plus table doc_documento.entrada.</summary>
    <Serializable>
    Public Class doc_documento_entrada
        Inherits doc_documento

        ''' <summary>
        ''' Names the incoming document's own table; its row carries the same id as the
        ''' doc_documento row it extends.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.entrada"
            End Get
        End Property

        ''' <summary>
        ''' The column name holds a dot, which a Visual Basic property name cannot, so the attribute
        ''' supplies it.
        ''' </summary>
        <Columna("documento.entrada")>
        Public Property a_str_documento_entrada As String
        Public Property a_str_telefonoEntrega As String
        Public Property a_str_direccionEntrega As String
        Public Property a_str_asunto As String
        Public Property a_str_observaciones As String
        Public Property a_str_solicitante As String
        Public Property a_int_id_usuario_recibe As Integer
        ''' <summary>
        ''' Display text for a_int_id_usuario_recibe, taken from the nombre column of seg_usuario;
        ''' the carrier and branch pairs below follow the same id-plus-text pattern.
        ''' </summary>
        <Auxiliar("seg_usuario", "nombre", "a_int_id_usuario_recibe")>
        Public Property a_str_usuario_recibe_aux As String
        Public Property a_int_id_tercero_transportador As Integer
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero_transportador")>
        Public Property a_str_tercero_transportador_aux As String
        Public Property a_int_id_sucursal As Integer
        <Auxiliar("ter_sucursal", "sucursal", "a_int_id_sucursal")>
        Public Property a_str_sucursal_aux As String
        Public Property a_bol_esPorAjuste As Boolean

        ''' <summary>id &gt; 0 loads the incoming document; 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            ' Type 5 is written only when a_int_id stays 0 after the base load, so a new or
            ' missing document gets type 5 and an existing one keeps its stored type.
            MyBase.New(p_int_id, p_int_idUsuario, 5)
        End Sub

    End Class

End Namespace
