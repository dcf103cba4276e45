Namespace capadatos.samm_datos

    ''' <summary>
    ''' Document of any type (table doc_documento). Each document subtype (doc_documento_solicitud
    ''' etc.) inherits it and keeps its own columns in a table "doc_documento.&lt;subtype&gt;" with
    ''' the same id; a_int_id_tipodocumento is set by the subtype for a new document.
    ''' </summary>
    <Serializable>
    Public Class doc_documento
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento"
            End Get
        End Property

        Public Property a_str_documento As String
        Public Property a_str_documento_codigo As String
        Public Property a_int_documento_numero As Integer
        Public Property a_str_prefijo As String
        Public Property a_int_id_tipodocumento As Integer
        Public Property a_int_id_subtipoDocumento As Integer
        <Auxiliar("doc_subtipoDocumento", "subtipoDocumento", "a_int_id_subtipoDocumento")>
        Public Property a_str_subtipoDocumento_aux As String
        Public Property a_int_id_estadoTipoDocumento As Integer
        <Auxiliar("doc_estadoTipoDocumento", "estadoTipoDocumento", "a_int_id_estadoTipoDocumento")>
        Public Property a_str_estadoTipoDocumento_aux As String
        Public Property a_int_id_motivoestado As Integer
        <Auxiliar("doc_motivoEstado", "motivoEstado", "a_int_id_motivoestado")>
        Public Property a_str_motivoestado_aux As String
        ''' <summary>The document this one was created from (0 = none).</summary>
        Public Property a_int_id_documento As Integer
        <Auxiliar("doc_documento", "documento_codigo", "a_int_id_documento")>
        Public Property a_str_documento_aux As String
        Public Property a_int_id_prioridadDocumento As Integer
        <Auxiliar("doc_prioridadDocumento", "prioridadDocumento", "a_int_id_prioridadDocumento")>
        Public Property a_str_prioridadDocumento_aux As String
        Public Property a_int_id_moneda As Integer
        <Auxiliar("gen_moneda", "moneda", "a_int_id_moneda")>
        Public Property a_str_moneda_aux As String
        Public Property a_int_id_tercero_cliente As Integer
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero_cliente")>
        Public Property a_str_tercero_cliente_aux As String
        Public Property a_int_id_tercero_proveedor As Integer
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero_proveedor")>
        Public Property a_str_tercero_proveedor_aux As String
        Public Property a_int_id_usuario_asignado As Integer
        <Auxiliar("seg_usuario", "nombre", "a_int_id_usuario_asignado")>
        Public Property a_str_usuario_asignado_aux As String
        Public Property a_dat_fecha_fh As Date
        Public Property a_dat_fechaSugerida_fh As Date
        Public Property a_dat_fechaLimite_fh As Date
        Public Property a_dat_fechaCierre_ff As Date
        Public Property a_dbl_subtotal As Double
        Public Property a_dbl_descuento As Double
        Public Property a_dbl_iva As Double
        Public Property a_dbl_total As Double
        Public Property a_dbl_costo As Double
        Public Property a_dbl_rentabilidad As Double
        Public Property a_dbl_trm As Double

        ''' <summary>id &gt; 0 loads the document (a_int_id = 0 when it does not exist); 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the document p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

        ''' <summary>A new document of a subtype of type p_int_idTipo, or the document p_int_id.</summary>
        Protected Sub New(p_int_id As Integer, p_int_idUsuario As Integer, p_int_idTipo As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
            If a_int_id = 0 Then a_int_id_tipodocumento = p_int_idTipo
        End Sub

    End Class

End Namespace
