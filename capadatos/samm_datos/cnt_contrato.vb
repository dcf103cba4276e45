Namespace capadatos.samm_datos

    ''' <summary>Contract (table cnt_contrato).</summary>
    <Serializable>
    Public Class cnt_contrato
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "cnt_contrato"
            End Get
        End Property

        Public Property a_str_contrato As String
        Public Property a_str_contrato_codigo As String
        Public Property a_str_numero As String
        ''' <summary>
        ''' Maps to column totalContrato; presupuesto below is a separate column, and both read NULL
        ''' as 0.
        ''' </summary>
        Public Property a_dbl_totalContrato As Double
        Public Property a_dbl_presupuesto As Double
        ''' <summary>
        ''' The column is fechaInicio_ff, suffix included; a NULL or Date.MinValue reads back as
        ''' #1/1/1900#, and Date.MinValue is written as that date.
        ''' </summary>
        Public Property a_dat_fechaInicio_ff As Date
        Public Property a_dat_fechaFin_ff As Date
        Public Property a_int_diasCumplimiento As Integer
        Public Property a_str_condiciones As String
        Public Property a_int_id_periodoContrato As Integer
        ''' <summary>
        ''' Filled from column periodoContrato of cnt_periodoContrato; it stays "" while
        ''' a_int_id_periodoContrato is 0.
        ''' </summary>
        <Auxiliar("cnt_periodoContrato", "periodoContrato", "a_int_id_periodoContrato")>
        Public Property a_str_periodoContrato_aux As String
        Public Property a_int_id_tercero As Integer
        ''' <summary>
        ''' Both tercero texts come from ter_tercero column tercero, one for a_int_id_tercero and
        ''' one for a_int_id_tercero_servicio.
        ''' </summary>
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero")>
        Public Property a_str_tercero_aux As String
        Public Property a_int_id_tipoContrato As Integer
        <Auxiliar("cnt_tipoContrato", "tipoContrato", "a_int_id_tipoContrato")>
        Public Property a_str_tipoContrato_aux As String
        Public Property a_int_id_tercero_servicio As Integer
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero_servicio")>
        Public Property a_str_tercero_servicio_aux As String

        ''' <summary>
        ''' An id of 0 or less gives a blank contract with empty texts, zero amounts and both dates
        ''' at #1/1/1900#.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
