Namespace samm_controles

    ''' <summary>
    ''' The radio list every form's markup gets (Web.config tagMapping). Mono ignores
    ''' SelectedValue = Nothing, which the forms use to clear a list as the .NET list does.
    ''' </summary>
    Public Class ListaRadio
        Inherits RadioButtonList

        Public Overrides Property SelectedValue As String
            Get
                Return MyBase.SelectedValue
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    ClearSelection()
                Else
                    MyBase.SelectedValue = value
                End If
            End Set
        End Property
    End Class

End Namespace
