Namespace samm_controles

    ''' <summary>
    ''' Base of the controls made of inner boxes (date, text): properties the markup sets before
    ''' the inner controls exist are kept and applied in OnInit; the help balloon text.
    ''' </summary>
    Public MustInherit Class controlCompuesto
        Inherits System.Web.UI.UserControl

        ''' <summary>The inner control whose presence tells that the markup's children exist.</summary>
        Protected MustOverride ReadOnly Property p_ctl_principal As Control

        ' Properties the markup sets before the inner controls exist are applied in OnInit.
        Private ReadOnly m_lst_pendientes As New List(Of Action)

        Protected Function f_bol_pendiente(ByVal p_act As Action) As Boolean
            If p_ctl_principal IsNot Nothing Then Return False
            m_lst_pendientes.Add(p_act)
            Return True
        End Function

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            For Each v_act As Action In m_lst_pendientes
                v_act()
            Next
            m_lst_pendientes.Clear()
        End Sub

        ''' <summary>Help balloon text; "" removes it.</summary>
        Public Property TextoBocadillo As String
            Get
                Return CStr(If(ViewState("TextoBocadillo"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("TextoBocadillo") = value
            End Set
        End Property

        ''' <summary>
        ''' The text of the label the form shows for a field (the nearest visible label before it),
        ''' which names the field in the required-fields list; "" when there is none.
        ''' </summary>
        Friend Shared Function f_str_etiqueta(ByVal p_ctl As Control) As String
            Dim v_col As ControlCollection = p_ctl.Parent.Controls
            For i As Integer = v_col.IndexOf(p_ctl) - 1 To 0 Step -1
                Dim v_lbl As Label = TryCast(v_col(i), Label)
                If v_lbl IsNot Nothing AndAlso v_lbl.Visible Then Return v_lbl.Text
            Next
            Return ""
        End Function

        ''' <summary>Sets the balloon with this text on a box's click and focus, or takes it off when the text is "".</summary>
        Friend Shared Sub s_ponerBocadillo(ByVal p_wct As WebControl, ByVal p_str_texto As String)
            If p_str_texto <> "" Then
                p_wct.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & p_str_texto & "')"
                p_wct.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & p_str_texto & "')"
                p_wct.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
            Else
                p_wct.Attributes.Remove("onclick")
                p_wct.Attributes.Remove("onfocus")
                p_wct.Attributes.Remove("onblur")
            End If
        End Sub

    End Class

End Namespace
