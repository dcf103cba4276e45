Namespace capadatos.samm_datos

    ''' <summary>Expense (table gas_gasto).</summary>
    <Serializable>
    Public Class gas_gasto
        Inherits entidad

        ''' <summary>
        ''' Overrides the entidad member so that code working through the base type gets the table
        ''' name gas_gasto.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "gas_gasto"
            End Get
        End Property

        Public Property a_str_gasto As String
        Public Property a_str_gasto_codigo As String
        Public Property a_int_numero As Integer
        ''' <summary>
        ''' A Date that is never assigned keeps the Date type's default, midnight of 1 January of
        ''' year 1, and not Nothing.
        ''' </summary>
        Public Property a_dat_fecha_ff As Date
        Public Property a_int_dias As Integer
        Public Property a_dbl_valor As Double
        Public Property a_str_concepto As String
        Public Property a_bol_consignado As Boolean
        Public Property a_int_id_tipogasto As Integer
        ''' <summary>
        ''' The Auxiliar attribute names the table gas_tipoGasto, its column tipoGasto and the id
        ''' property a_int_id_tipogasto that this text field goes with.
        ''' </summary>
        <Auxiliar("gas_tipoGasto", "tipoGasto", "a_int_id_tipogasto")>
        Public Property a_str_tipogasto_aux As String
        Public Property a_int_id_usuario_aprobo As Integer
        ''' <summary>
        ''' Both user texts name the same table and column, seg_usuario.nombre; only the id property
        ''' given last tells them apart.
        ''' </summary>
        <Auxiliar("seg_usuario", "nombre", "a_int_id_usuario_aprobo")>
        Public Property a_str_usuario_aprobo_aux As String
        Public Property a_int_id_usuario_solicitante As Integer
        <Auxiliar("seg_usuario", "nombre", "a_int_id_usuario_solicitante")>
        Public Property a_str_usuario_solicitante_aux As String
        Public Property a_int_id_estadoTipoDocumento As Integer

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
