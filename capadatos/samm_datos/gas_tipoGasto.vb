Namespace capadatos.samm_datos

    ''' <summary>Expense type (table gas_tipoGasto).</summary>
    <Serializable>
    Public Class gas_tipoGasto
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name gas_tipoGasto, written with the same casing as in the
        ''' Auxiliar attribute of gas_gasto.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "gas_tipoGasto"
            End Get
        End Property

        Public Property a_str_tipoGasto As String
        Public Property a_str_tipoGasto_codigo As String

        ''' <summary>
        ''' Both arguments go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
