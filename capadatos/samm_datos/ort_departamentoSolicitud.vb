Namespace capadatos.samm_datos

    ''' <summary>Department that service requests go to (table ort_departamentoSolicitud).</summary>
    <Serializable>
    Public Class ort_departamentoSolicitud
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name ort_departamentoSolicitud.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ort_departamentoSolicitud"
            End Get
        End Property

        Public Property a_str_departamentoSolicitud As String
        Public Property a_str_departamentoSolicitud_codigo As String
        ''' <summary>
        ''' A department built without setting this flag starts at False, the Boolean default.
        ''' </summary>
        Public Property a_bol_recibeSolicitudes As Boolean

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
