Namespace capadatos.samm_datos

    ''' <summary>Quotation (document type 4): doc_documento plus table doc_documento.cotizacion.</summary>
    <Serializable>
    Public Class doc_documento_cotizacion
        Inherits doc_documento

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.cotizacion"
            End Get
        End Property

        <Columna("documento.cotizacion")>
        Public Property a_str_documento_cotizacion As String
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_sucursal As Integer

        ''' <summary>id &gt; 0 loads the quotation; 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario, 4)
        End Sub

        ''' <summary>Loads the quotation p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

    End Class

End Namespace
