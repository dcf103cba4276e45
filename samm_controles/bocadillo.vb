Namespace Global

    ''' <summary>
    ''' The help balloon of a form: its markup renders the element tbl_bocadillo that the forms'
    ''' s_mostrarBocadillo(event,'text') and ocultar('tbl_bocadillo') show and hide.
    ''' </summary>
    Public Class controles_general_bocadillo
        Inherits System.Web.UI.UserControl
    End Class

End Namespace
