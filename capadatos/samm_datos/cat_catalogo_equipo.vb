Namespace capadatos.samm_datos

    ''' <summary>Equipment catalogue item (table cat_catalogo.equipo, same id as its cat_catalogo row).</summary>
    <Serializable>
    Public Class cat_catalogo_equipo
        Inherits cat_catalogo

        ''' <summary>
        ''' A dotted table name: f_str_nombre quotes it whole in backticks, and f_dtt_vista would
        ''' name its view view_cat_catalogo_equipo.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cat_catalogo.equipo"
            End Get
        End Property

        ''' <summary>
        ''' Needed because the suffix catalogo_equipo would not match the dotted column name.
        ''' </summary>
        <Columna("catalogo.equipo")>
        Public Property a_str_catalogo_equipo As String
        Public Property a_int_id_marca As Integer
        <Auxiliar("cat_marca", "marca", "a_int_id_marca")>
        Public Property a_str_marca_aux As String
        Public Property a_int_garantiaMeses As Integer
        Public Property a_int_garantiaHoras As Integer
        Public Property a_bol_manejaHorometro As Boolean

        ''' <summary>
        ''' An id with a cat_catalogo row but none here loads blank. On insert, cat_catalogo gets
        ''' its row first, and this table reuses that id from LAST_INSERT_ID.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
