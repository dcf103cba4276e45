Namespace capadatos.samm_datos

    ''' <summary>Taxonomy level (table tax_nivelTax): a view, its main column and a filter.</summary>
    <Serializable>
    Public Class tax_nivelTax
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name tax_nivelTax.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "tax_nivelTax"
            End Get
        End Property

        Public Property a_str_nivelTax As String
        Public Property a_str_nivelTax_codigo As String
        ''' <summary>
        ''' Parent level in this same table; the Auxiliar attribute below names
        ''' tax_nivelTax.nivelTax for its text.
        ''' </summary>
        Public Property a_int_id_nivelTax As Integer
        <Auxiliar("tax_nivelTax", "nivelTax", "a_int_id_nivelTax")>
        Public Property a_str_nivelTax_aux As String
        ''' <summary>
        ''' Table, filter and main column are the same three pieces that tablas.f_dtt_tablasIDAE
        ''' takes to build select id, column from table, adding where filter when the filter is not
        ''' blank.
        ''' </summary>
        Public Property a_str_tabla As String
        Public Property a_str_filtro As String
        Public Property a_str_columnaPrincipal As String
        ''' <summary>
        ''' False by default.
        ''' </summary>
        Public Property a_bol_esEquipo As Boolean

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
