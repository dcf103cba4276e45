Namespace capadatos.samm_datos

    ''' <summary>Third party (table ter_tercero): client, prospect, supplier, carrier, manufacturer or the own company.</summary>
    <Serializable>
    Public Class ter_tercero
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name ter_tercero.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_tercero"
            End Get
        End Property

        Public Property a_str_tercero As String
        Public Property a_str_tercero_codigo As String
        ''' <summary>
        ''' The tax id kept as a String, so leading zeros and separators stay as entered.
        ''' </summary>
        Public Property a_str_tercero_nit As String
        ''' <summary>
        ''' A short name kept beside the full one in a_str_tercero.
        ''' </summary>
        Public Property a_str_tercero_nombreCorto As String
        Public Property a_int_id_zona As Integer
        ''' <summary>
        ''' The zone's text is named as gen_zona.zona, keyed through a_int_id_zona.
        ''' </summary>
        <Auxiliar("gen_zona", "zona", "a_int_id_zona")>
        Public Property a_str_zona_aux As String
        Public Property a_int_id_formaPago As Integer
        ''' <summary>
        ''' The payment form's text is named as doc_formaPago.formaPago, keyed through
        ''' a_int_id_formaPago.
        ''' </summary>
        <Auxiliar("doc_formaPago", "formaPago", "a_int_id_formaPago")>
        Public Property a_str_formaPago_aux As String
        ''' <summary>1 = active; above 1 = blocked.</summary>
        Public Property a_int_id_estadoTercero As Integer
        ''' <summary>
        ''' The state's text is named as ter_estadoTercero.estadoTercero, the table behind the
        ''' ter_estadoTercero class.
        ''' </summary>
        <Auxiliar("ter_estadoTercero", "estadoTercero", "a_int_id_estadoTercero")>
        Public Property a_str_estadoTercero_aux As String
        Public Property a_int_id_naturalezaTercero As Integer
        ''' <summary>
        ''' The nature's text is named as ter_naturalezaTercero.naturalezaTercero, keyed through
        ''' a_int_id_naturalezaTercero.
        ''' </summary>
        <Auxiliar("ter_naturalezaTercero", "naturalezaTercero", "a_int_id_naturalezaTercero")>
        Public Property a_str_naturalezaTercero_aux As String
        ''' <summary>
        ''' A plain Integer with no unit or range set in this class, 0 until assigned.
        ''' </summary>
        Public Property a_int_tiempoEntrega As Integer
        Public Property a_str_direccion As String
        Public Property a_str_contacto As String
        Public Property a_str_telefono As String
        Public Property a_str_fax As String
        Public Property a_str_email As String
        Public Property a_str_website As String
        Public Property a_str_representante As String
        Public Property a_str_notas As String
        ''' <summary>
        ''' A free-text classification, separate from the role flags below.
        ''' </summary>
        Public Property a_str_clasificacion As String
        ''' <summary>
        ''' Six independent role flags, all False by default; the class lets one third party be, for
        ''' example, client and supplier at once, or have no role.
        ''' </summary>
        Public Property a_bol_esCliente As Boolean
        Public Property a_bol_esProveedor As Boolean
        Public Property a_bol_esTransportador As Boolean
        Public Property a_bol_esFabricante As Boolean
        Public Property a_bol_esEmpresaPropia As Boolean
        Public Property a_bol_esProspecto As Boolean

        ''' <summary>id &gt; 0 loads the third party (a_int_id = 0 when it does not exist); 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            ' Id and user go to entidad unchanged.
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the third party p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            ' Passes user 0 to the two-argument constructor, so loading needs only the id.
            Me.New(p_int_id, 0)
        End Sub

        ''' <summary>
        ''' Shared query over ter_tercero; filter, order, fields and company go unchanged to
        ''' f_dtt_vista.
        ''' </summary>
        Public Shared Function f_dttter_terceros(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("ter_tercero", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
