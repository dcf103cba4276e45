' Stand-in for the AjaxControlToolkit, which no package registry here serves.
' Plain server controls with only the members the markup and the forms use; they render
' nothing of their own. The FilteredTextBoxExtender filters its box's keys in the browser;
' the ToggleButtonExtender has no client behaviour (the check box works as an ordinary one).
Imports System.ComponentModel
Imports System.Web.UI

Namespace AjaxControlToolkit

    ''' <summary>Characters a FilteredTextBoxExtender lets through (markup: FilterType="Numbers, Custom").</summary>
    <Flags>
    Public Enum FilterTypes
        Custom = 1
        Numbers = 2
        UppercaseLetters = 4
        LowercaseLetters = 8
    End Enum

    ''' <summary>Base of the extenders: names the control it extends.</summary>
    Public MustInherit Class ExtensorBase
        Inherits Control

        <IDReferenceProperty(), DefaultValue("")>
        Public Property TargetControlID As String
            Get
                Return If(CStr(ViewState("TargetControlID")), "")
            End Get
            Set(value As String)
                ViewState("TargetControlID") = value
            End Set
        End Property

        Protected Function f_str_leer(p_str_clave As String) As String
            Return If(CStr(ViewState(p_str_clave)), "")
        End Function

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            ' No client behaviour in this stand-in.
        End Sub
    End Class

    ''' <summary>Shows a check box as a pair of images (stand-in: the check box stays as it is).</summary>
    Public Class ToggleButtonExtender
        Inherits ExtensorBase

        Public Property ImageWidth As Integer
        Public Property ImageHeight As Integer

        Public Property CheckedImageUrl As String
            Get
                Return f_str_leer("CheckedImageUrl")
            End Get
            Set(value As String)
                ViewState("CheckedImageUrl") = value
            End Set
        End Property

        Public Property UncheckedImageUrl As String
            Get
                Return f_str_leer("UncheckedImageUrl")
            End Get
            Set(value As String)
                ViewState("UncheckedImageUrl") = value
            End Set
        End Property

        Public Property CheckedImageAlternateText As String
            Get
                Return f_str_leer("CheckedImageAlternateText")
            End Get
            Set(value As String)
                ViewState("CheckedImageAlternateText") = value
            End Set
        End Property

        Public Property UncheckedImageAlternateText As String
            Get
                Return f_str_leer("UncheckedImageAlternateText")
            End Get
            Set(value As String)
                ViewState("UncheckedImageAlternateText") = value
            End Set
        End Property
    End Class

    ''' <summary>Limits the keys a text box takes: digits (Numbers), plus ValidChars (Custom).</summary>
    Public Class FilteredTextBoxExtender
        Inherits ExtensorBase

        ' A listener of its own, so the box's onkeypress attribute (the forms', the help balloon's) stays.
        Private Const c_str_script As String = "(function(t,v){{if(t)t.addEventListener('keypress',function(e){{" &
            "if(e.key.length==1&&!e.ctrlKey&&!e.metaKey&&!e.altKey&&v.indexOf(e.key)<0)e.preventDefault();}});}})(document.getElementById('{0}'),'{1}');"

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Dim v_ctl As Control = NamingContainer.FindControl(TargetControlID)
            If v_ctl Is Nothing OrElse Not v_ctl.Visible Then Return
            Dim v_str_validos As String = ""
            If (FilterType And FilterTypes.Numbers) <> 0 Then v_str_validos &= "0123456789"
            If (FilterType And FilterTypes.Custom) <> 0 Then v_str_validos &= ValidChars
            ScriptManager.RegisterStartupScript(Me, GetType(FilteredTextBoxExtender), ClientID,
                String.Format(c_str_script, v_ctl.ClientID, System.Web.HttpUtility.JavaScriptStringEncode(v_str_validos)), True)
        End Sub

        <DefaultValue(FilterTypes.Custom)>
        Public Property FilterType As FilterTypes
            Get
                Dim v_obj As Object = ViewState("FilterType")
                Return If(v_obj Is Nothing, FilterTypes.Custom, CType(v_obj, FilterTypes))
            End Get
            Set(value As FilterTypes)
                ViewState("FilterType") = value
            End Set
        End Property

        Public Property ValidChars As String
            Get
                Return f_str_leer("ValidChars")
            End Get
            Set(value As String)
                ViewState("ValidChars") = value
            End Set
        End Property
    End Class

End Namespace
