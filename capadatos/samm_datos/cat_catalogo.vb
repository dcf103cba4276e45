Namespace capadatos.samm_datos

    ''' <summary>Catalogue item (table cat_catalogo); base of the catalogue subtypes (cat_catalogo_equipo).</summary>
    <Serializable>
    Public Class cat_catalogo
        Inherits entidad

        ''' <summary>
        ''' cat_catalogo_equipo overrides this again, so for that subtype the properties declared
        ''' here form the first level and still go to cat_catalogo.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cat_catalogo"
            End Get
        End Property

        Public Property a_str_catalogo_codigo As String
        Public Property a_str_codigoInventario As String
        Public Property a_str_descripcion As String
        Public Property a_int_id_familia As Integer
        ''' <summary>
        ''' Auxiliar keeps this out of the columns; f_str_enlazarAuxiliares fills it from column
        ''' familia of gen_familia for the id in a_int_id_familia, or "" when that id is 0.
        ''' </summary>
        <Auxiliar("gen_familia", "familia", "a_int_id_familia")>
        Public Property a_str_familia_aux As String
        Public Property a_int_id_subTipoCatalogo As Integer
        <Auxiliar("cat_subTipoCatalogo", "subTipoCatalogo", "a_int_id_subTipoCatalogo")>
        Public Property a_str_subTipoCatalogo_aux As String
        Public Property a_int_id_impuesto As Integer
        <Auxiliar("gen_impuesto", "impuesto", "a_int_id_impuesto")>
        Public Property a_str_impuesto_aux As String
        Public Property a_int_tiempoConsecucion As Integer
        ''' <summary>
        ''' Maps to column precioVenta; a NULL reads back as 0.
        ''' </summary>
        Public Property a_dbl_precioVenta As Double
        Public Property a_bol_esNacional As Boolean
        Public Property a_bol_bloquearCostear As Boolean

        ''' <summary>
        ''' With id &gt; 0, the row must exist in every table of the entity's levels, otherwise the
        ''' whole entity is reset blank.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
