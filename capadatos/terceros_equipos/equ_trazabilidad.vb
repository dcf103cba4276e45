Namespace capadatos.samm_datos

    ''' <summary>Movement or meter reading of equipment (table equ_trazabilidad).</summary>
    <Serializable>
    Public Class equ_trazabilidad
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name equ_trazabilidad.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "equ_trazabilidad"
            End Get
        End Property

        Public Property a_str_trazabilidad As String
        Public Property a_bol_esSoporte As Boolean
        Public Property a_dat_fecha_ff As Date
        ''' <summary>
        ''' The meter reading taken with this movement.
        ''' </summary>
        Public Property a_dbl_horometro As Double
        ''' <summary>
        ''' Matches the equipment's id; equ_equipo exposes its own id as a_int_id_equipo so the two
        ''' line up.
        ''' </summary>
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_tercero As Integer
        Public Property a_int_id_sucursal As Integer
        Public Property a_int_id_documento As Integer
        Public Property a_int_id_tipoTrazabilidad As Integer
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_estadoEquipo As Integer

        ''' <summary>A new movement for the user.</summary>
        Public Sub New(p_int_idUsuario As Integer)
            ' The only constructor here, and it passes id 0, so this class always builds a new
            ' movement and never loads one by id.
            MyBase.New(0, p_int_idUsuario)
        End Sub

    End Class

End Namespace
