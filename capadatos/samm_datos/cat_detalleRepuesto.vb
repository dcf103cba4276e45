Namespace capadatos.samm_datos

    ''' <summary>Spare part of a catalogue item (table cat_detalleRepuesto).</summary>
    <Serializable>
    Public Class cat_detalleRepuesto
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cat_detalleRepuesto"
            End Get
        End Property

        Public Property a_str_detalleRepuesto As String
        Public Property a_str_detalleRepuesto_codigo As String
        ''' <summary>
        ''' Columna maps this to the dotted column id_catalogo.repuesto, which the suffix
        ''' id_catalogo_repuesto would miss.
        ''' </summary>
        <Columna("id_catalogo.repuesto")>
        Public Property a_int_id_catalogo_repuesto As Integer
        ''' <summary>
        ''' Both aux texts read catalogo_codigo from cat_catalogo, each for its own id, so the part
        ''' and its child part show separate codes.
        ''' </summary>
        <Auxiliar("cat_catalogo", "catalogo_codigo", "a_int_id_catalogo_repuesto")>
        Public Property a_str_catalogo_repuesto_aux As String
        <Columna("id_catalogo.repuesto_hijo")>
        Public Property a_int_id_catalogo_repuesto_hijo As Integer
        <Auxiliar("cat_catalogo", "catalogo_codigo", "a_int_id_catalogo_repuesto_hijo")>
        Public Property a_str_catalogo_repuesto_hijo_aux As String
        ''' <summary>
        ''' Maps to column cantidad as a Double; a NULL reads back as 0.
        ''' </summary>
        Public Property a_dbl_cantidad As Double

        ''' <summary>
        ''' An id of 0 or less gives a blank line with both catalogue ids 0, so both aux texts stay
        ''' "".
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
