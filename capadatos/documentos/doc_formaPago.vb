Namespace capadatos.samm_datos

    ''' <summary>Payment term (table doc_formaPago).</summary>
    <Serializable>
    Public Class doc_formaPago
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_formaPago"
            End Get
        End Property

        ''' <summary>
        ''' The term's display name, kept apart from its short code on the next line.
        ''' </summary>
        Public Property a_str_formaPago As String
        Public Property a_str_formaPago_codigo As String
        ''' <summary>
        ''' Whole number of days allowed for payment under this term.
        ''' </summary>
        Public Property a_int_diasPago As Integer

        ''' <summary>
        ''' Id and user go straight to entidad; unlike the document classes, no value is fixed after
        ''' loading.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
