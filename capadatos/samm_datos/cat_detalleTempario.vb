Namespace capadatos.samm_datos

    ''' <summary>Labour-time line of a catalogue item (table cat_detalleTempario).</summary>
    <Serializable>
    Public Class cat_detalleTempario
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cat_detalleTempario"
            End Get
        End Property

        Public Property a_str_detalleTempario As String
        Public Property a_str_detalleTempario_codigo As String
        ''' <summary>
        ''' Holds the catalogue item the line belongs to; its code comes from cat_catalogo through
        ''' a_str_catalogo_aux.
        ''' </summary>
        Public Property a_int_id_catalogo As Integer
        <Auxiliar("cat_catalogo", "catalogo_codigo", "a_int_id_catalogo")>
        Public Property a_str_catalogo_aux As String
        Public Property a_int_id_catalogo_tempario As Integer
        <Auxiliar("cat_catalogo", "catalogo_codigo", "a_int_id_catalogo_tempario")>
        Public Property a_str_catalogo_tempario_aux As String
        Public Property a_int_id_pruebaCheckList As Integer
        <Auxiliar("cat_pruebaCheckList", "pruebaCheckList", "a_int_id_pruebaCheckList")>
        Public Property a_str_pruebaCheckList_aux As String
        ''' <summary>
        ''' The column keeps the suffix as written, Sistema; only the Auxiliar lookup finds the
        ''' property by name ignoring case.
        ''' </summary>
        Public Property a_int_id_Sistema As Integer
        <Auxiliar("cat_sistema", "sistema", "a_int_id_Sistema")>
        Public Property a_str_Sistema_aux As String
        ''' <summary>
        ''' Points to another row of this same table; f_str_enlazarAuxiliares reads that row's
        ''' detalleTempario, and 0 (no parent) leaves the text "".
        ''' </summary>
        Public Property a_int_id_detalleTempario_padre As Integer
        <Auxiliar("cat_detalleTempario", "detalleTempario", "a_int_id_detalleTempario_padre")>
        Public Property a_str_detalleTempario_padre_aux As String
        Public Property a_dbl_cantidadEstandar As Double
        ''' <summary>
        ''' Maps to column orden; a blank line holds 0.
        ''' </summary>
        Public Property a_int_orden As Integer
        ''' <summary>
        ''' Maps to column cantidadTropicalizada, beside the standard quantity in cantidadEstandar;
        ''' both read NULL as 0.
        ''' </summary>
        Public Property a_dbl_cantidadTropicalizada As Double

        ''' <summary>
        ''' With id &gt; 0, a missing row leaves every property at its default and a_int_id at 0.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
