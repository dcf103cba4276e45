Namespace capadatos.samm_datos

    ''' <summary>Job position (table seg_cargo).</summary>
    <Serializable>
    Public Class seg_cargo
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name seg_cargo.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "seg_cargo"
            End Get
        End Property

        Public Property a_str_cargo As String
        Public Property a_str_cargo_codigo As String
        ''' <summary>
        ''' Four independent flags: the class lets one position be marked technical and commercial
        ''' at once, or none of them.
        ''' </summary>
        Public Property a_bol_esTecnico As Boolean
        Public Property a_bol_esComercial As Boolean
        Public Property a_bol_esCoordinador As Boolean
        Public Property a_bol_esAdministrativo As Boolean
        ''' <summary>
        ''' Hourly value kept as a Double, 0 until set.
        ''' </summary>
        Public Property a_dbl_valorHora As Double

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
