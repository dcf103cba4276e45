Namespace capadatos.samm_datos

    ''' <summary>State of a third party or branch (table ter_estadoTercero).</summary>
    <Serializable>
    Public Class ter_estadoTercero
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_estadoTercero"
            End Get
        End Property

        Public Property a_str_estadoTercero As String

        ''' <summary>Loads the state p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            MyBase.New(p_int_id, 0)
        End Sub

    End Class

End Namespace
