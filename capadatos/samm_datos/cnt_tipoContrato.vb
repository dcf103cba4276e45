Namespace capadatos.samm_datos

    ''' <summary>Contract type (table cnt_tipoContrato).</summary>
    <Serializable>
    Public Class cnt_tipoContrato
        Inherits entidad

        ''' <summary>
        ''' The only level of the entity, so its two properties and active are written to
        ''' cnt_tipoContrato.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cnt_tipoContrato"
            End Get
        End Property

        Public Property a_str_tipoContrato As String
        Public Property a_str_tipoContrato_codigo As String

        ''' <summary>
        ''' An id with no row leaves a blank type with a_int_id = 0.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
