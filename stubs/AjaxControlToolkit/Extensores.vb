' Stand-in for the AjaxControlToolkit, which no package registry here serves.
' Plain server controls with only the members the markup and the forms use; they render
' nothing and carry no client behaviour (the target controls work as ordinary controls).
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

    ''' <summary>Limits the keys a text box takes (stand-in: the text box takes any key).</summary>
    Public Class FilteredTextBoxExtender
        Inherits ExtensorBase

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
