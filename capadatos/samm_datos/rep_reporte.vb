Namespace capadatos.samm_datos

    ''' <summary>Report (table rep_reporte).</summary>
    <Serializable>
    Public Class rep_reporte
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name rep_reporte.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "rep_reporte"
            End Get
        End Property

        Public Property a_str_reporte As String
        Public Property a_str_reporte_codigo As String
        ''' <summary>
        ''' A plain Integer with no range check here; it is 0 until set.
        ''' </summary>
        Public Property a_int_orden As Integer
        Public Property a_int_id_funcionalidad As Integer
        ''' <summary>
        ''' The functionality's text is named as rep_funcionalidad.funcionalidad, keyed through
        ''' a_int_id_funcionalidad.
        ''' </summary>
        <Auxiliar("rep_funcionalidad", "funcionalidad", "a_int_id_funcionalidad")>
        Public Property a_str_funcionalidad_aux As String
        Public Property a_bol_esFormato As Boolean
        Public Property a_bol_basica As Boolean
        Public Property a_bol_tieneGraficos As Boolean

        ''' <summary>A new (blank) record for the user.</summary>
        Public Sub New(p_int_idUsuario As Integer)
            ' Same as calling the two-argument constructor with id 0.
            MyBase.New(0, p_int_idUsuario)
        End Sub

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
