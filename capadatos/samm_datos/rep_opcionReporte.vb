Namespace capadatos.samm_datos

    ''' <summary>Report option (table rep_opcionReporte).</summary>
    <Serializable>
    Public Class rep_opcionReporte
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name rep_opcionReporte.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "rep_opcionReporte"
            End Get
        End Property

        Public Property a_str_opcionReporte As String
        Public Property a_str_opcionReporte_codigo As String

        ''' <summary>
        ''' Id and user go to entidad unchanged; no blank-record overload is declared here.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
