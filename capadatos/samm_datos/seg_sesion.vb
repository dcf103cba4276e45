Namespace capadatos.samm_datos

    ''' <summary>Session (table seg_sesion).</summary>
    <Serializable>
    Public Class seg_sesion
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name seg_sesion.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "seg_sesion"
            End Get
        End Property

        Public Property a_str_sesion As String
        Public Property a_str_sesion_codigo As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
