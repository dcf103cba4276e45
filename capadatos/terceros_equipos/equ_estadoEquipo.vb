Namespace capadatos.samm_datos

    ''' <summary>State of equipment (table equ_estadoEquipo; activo = in service).</summary>
    <Serializable>
    Public Class equ_estadoEquipo
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name equ_estadoEquipo.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "equ_estadoEquipo"
            End Get
        End Property

        Public Property a_str_estadoEquipo As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
