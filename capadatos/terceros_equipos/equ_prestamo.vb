Namespace capadatos.samm_datos

    ''' <summary>Loan to a user (table equ_prestamo; id_estadoPrestamo 1 open, 2 delivered, 3 closed).</summary>
    <Serializable>
    Public Class equ_prestamo
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name equ_prestamo.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "equ_prestamo"
            End Get
        End Property

        Public Property a_str_prestamo As String
        Public Property a_str_prestamo_codigo As String
        Public Property a_str_notas As String
        Public Property a_int_id_usuario_entrego As Integer
        ''' <summary>
        ''' Text of the user who delivered, named as seg_usuario.nombre through
        ''' a_int_id_usuario_entrego.
        ''' </summary>
        <Auxiliar("seg_usuario", "nombre", "a_int_id_usuario_entrego")>
        Public Property a_str_usuario_entrego_aux As String
        ''' <summary>
        ''' Accepts any Integer and starts at 0, outside the three states listed for the table.
        ''' </summary>
        Public Property a_int_id_estadoPrestamo As Integer
        ''' <summary>
        ''' Loan date and committed date; this class does not check their order.
        ''' </summary>
        Public Property a_dat_fechaPrestamo_ff As Date
        Public Property a_dat_fechaCompromiso_ff As Date

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
