Namespace capadatos.fenvovel_datos

    ''' <summary>The branch (samm_datos.ter_sucursal) under the name the incoming-document search uses.</summary>
    <Serializable>
    Public Class ter_sucursal
        Inherits samm_datos.ter_sucursal

        ''' <summary>Loads the branch p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            MyBase.New(p_int_id)
        End Sub

    End Class

End Namespace
