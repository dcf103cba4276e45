Namespace capadatos.samm_datos

    ''' <summary>Document type (table doc_tipoDocumento; ids fixed by samm_logica.enu_tipoDocumento).</summary>
    <Serializable>
    Public Class doc_tipoDocumento
        Inherits entidad

        ''' <summary>
        ''' f_lst_niveles reads this override as the only mapping level, so every property below is
        ''' loaded, inserted and updated in table doc_tipoDocumento under its name suffix.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_tipoDocumento"
            End Get
        End Property

        Public Property a_str_tipoDocumento As String
        Public Property a_str_tipoDocumento_codigo As String
        ''' <summary>
        ''' Maps to column esSalida; a blank type holds False, and a NULL read back also gives
        ''' False.
        ''' </summary>
        Public Property a_bol_esSalida As Boolean
        Public Property a_bol_mostrarBodega As Boolean
        Public Property a_bol_mostrarCentroCosto As Boolean
        Public Property a_bol_mostrarIncoterm As Boolean
        Public Property a_bol_puedeSerMayor As Boolean
        Public Property a_bol_puedeSerMenor As Boolean
        Public Property a_bol_esUrgente As Boolean

        ''' <summary>
        ''' An id of 0 or less gives a blank type; an id with no row resets it blank, with a_int_id
        ''' = 0.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
