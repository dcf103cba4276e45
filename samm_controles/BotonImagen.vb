Namespace controles

    ''' <summary>
    ''' The forms' save/search button: an image button (Click gives ImageClickEventArgs). Like a
    ''' browser's client-side validation, it raises Click only when the page's validators pass.
    ''' </summary>
    Public Class BotonImagen
        Inherits ImageButton

        Protected Overrides Sub OnClick(ByVal e As ImageClickEventArgs)
            If CausesValidation AndAlso Not Page.IsValid Then Return
            MyBase.OnClick(e)
        End Sub
    End Class

End Namespace
