Namespace capadatos.samm_datos

    ''' <summary>Brand (table cat_marca), with its manufacturer (a third party).</summary>
    <Serializable>
    Public Class cat_marca
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cat_marca"
            End Get
        End Property

        Public Property a_str_marca As String
        Public Property a_str_marca_codigo As String
        Public Property a_int_id_tercero_fabricante As Integer
        ''' <summary>
        ''' The manufacturer's name is read from column tercero of ter_tercero for
        ''' a_int_id_tercero_fabricante.
        ''' </summary>
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero_fabricante")>
        Public Property a_str_tercero_fabricante_aux As String

        ''' <summary>
        ''' A blank brand with the defaults set by entidad: nothing is loaded, and the user id stays
        ''' 0.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' An id greater than 0 loads the brand from cat_marca.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
