Namespace samm_controles

    ''' <summary>
    ''' Multi-line text entry: the inner box txt_texto. The control renders no tag of its own, so
    ''' the attributes the forms put on it (onclick, onfocus, ...) go to the inner box.
    ''' </summary>
    Public Class controles_general_textoAvanzado
        Inherits controlCompuesto

        Protected Overrides ReadOnly Property p_ctl_principal As Control
            Get
                Return p_txt_texto
            End Get
        End Property

        Private ReadOnly Property p_txt_texto As TextBox
            Get
                Return CType(FindControl("txt_texto"), TextBox)
            End Get
        End Property

        Private ReadOnly Property p_rfv_texto As RequiredFieldValidator
            Get
                Return CType(FindControl("rfv_texto"), RequiredFieldValidator)
            End Get
        End Property

        Public Property Texto As String
            Get
                Return p_txt_texto.Text
            End Get
            Set(ByVal value As String)
                If f_bol_pendiente(Sub() Texto = value) Then Return
                p_txt_texto.Text = value
            End Set
        End Property

        ''' <summary>Full class of the box: txt_formulario, txt_formulario_blo, txt_formulario_bus.</summary>
        Public Property CssClass As String
            Get
                Return p_txt_texto.CssClass
            End Get
            Set(ByVal value As String)
                If f_bol_pendiente(Sub() CssClass = value) Then Return
                p_txt_texto.CssClass = value
            End Set
        End Property

        Public Property a_bln_obligatorio As Boolean
            Get
                Return p_rfv_texto.Enabled
            End Get
            Set(ByVal value As Boolean)
                If f_bol_pendiente(Sub() a_bln_obligatorio = value) Then Return
                p_rfv_texto.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Renders without indentation: Mono indents the text after the box's opening newline with
        ''' tabs, which a browser posts back as part of the value.
        ''' </summary>
        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim v_sw As New IO.StringWriter()
            MyBase.Render(New HtmlTextWriter(v_sw, ""))
            writer.Write(v_sw.ToString())
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Dim v_txt As TextBox = p_txt_texto
            For Each v_str_clave As String In Attributes.Keys
                If String.Equals(v_str_clave, "rows", StringComparison.OrdinalIgnoreCase) Then
                    v_txt.Rows = CInt(Val(Attributes(v_str_clave)))
                Else
                    v_txt.Attributes(v_str_clave) = Attributes(v_str_clave)
                End If
            Next
            If TextoBocadillo <> "" Then
                s_ponerBocadillo(v_txt, TextoBocadillo)
            ElseIf Attributes("onclick") Is Nothing Then
                v_txt.Attributes.Remove("onclick")
                v_txt.Attributes.Remove("onfocus")
            End If
        End Sub

    End Class

End Namespace
