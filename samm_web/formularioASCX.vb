Imports samm_logica

Namespace samm_web

    ''' <summary>
    ''' Base of every data-entry form (user control). Keeps the form state, the selected and the
    ''' duplicated record, the record uid and the create/edit permissions across postbacks, and
    ''' tells the host page to refresh its grid through the ActualizaGrilla event.
    ''' </summary>
    Public Class formularioASCX
        Inherits System.Web.UI.UserControl

        ''' <summary>Raised with "guardarRegistro" after a save and with "ActualizaGrilla" and a filter in search.</summary>
        Public Event ActualizaGrilla As CommandEventHandler

        Public Property a_enu_estadoFormulario() As enu_estadoFormulario
            Get
                If ViewState("a_enu_estadoFormulario") Is Nothing Then Return enu_estadoFormulario.nuevo
                Return CType(ViewState("a_enu_estadoFormulario"), enu_estadoFormulario)
            End Get
            Set(ByVal value As enu_estadoFormulario)
                ViewState("a_enu_estadoFormulario") = CInt(value)
                ' The forms set the state and leave the restyling to the base.
                s_cambiarEstadoControles()
            End Set
        End Property

        Public Property a_int_idRegistroSeleccionado() As Integer
            Get
                Return f_int_leer("a_int_idRegistroSeleccionado")
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idRegistroSeleccionado") = value
            End Set
        End Property

        Public Property a_int_idRegistroDuplicar() As Integer
            Get
                Return f_int_leer("a_int_idRegistroDuplicar")
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idRegistroDuplicar") = value
            End Set
        End Property

        Public Property a_str_uid() As String
            Get
                Return CStr(If(ViewState("a_str_uid"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_uid") = value
            End Set
        End Property

        Public Property a_bln_puedeCrear() As Boolean
            Get
                Return CBool(If(ViewState("a_bln_puedeCrear"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_puedeCrear") = value
            End Set
        End Property

        Public Property a_bln_puedeEditar() As Boolean
            Get
                Return CBool(If(ViewState("a_bln_puedeEditar"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_puedeEditar") = value
            End Set
        End Property

        ''' <summary>True when the document subtype has mandatory attributes and the record went to a draft.</summary>
        Public Property a_bln_atributoObligatorio() As Boolean
            Get
                Return CBool(If(ViewState("a_bln_atributoObligatorio"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_atributoObligatorio") = value
            End Set
        End Property

        Private Function f_int_leer(ByVal p_str_clave As String) As Integer
            If ViewState(p_str_clave) Is Nothing Then Return 0
            Return CInt(ViewState(p_str_clave))
        End Function

        Protected Overridable Sub OnActualizaGrilla(ByVal e As CommandEventArgs)
            RaiseEvent ActualizaGrilla(Me, e)
        End Sub

        ''' <summary>Focuses the rendered element with this client id, in full and partial postbacks.</summary>
        Protected Sub SetFocus(ByVal p_str_clientID As String)
            Dim v_scm As ScriptManager = ScriptManager.GetCurrent(Page)
            If v_scm IsNot Nothing Then
                v_scm.SetFocus(p_str_clientID)
            Else
                Page.SetFocus(p_str_clientID)
            End If
        End Sub

        ''' <summary>
        ''' Shows the state and makes the fields editable or not; each form then applies its own
        ''' styles and validators.
        ''' </summary>
        Protected Overridable Sub s_cambiarEstadoControles()
            Dim v_enu_estado As enu_estadoFormulario = a_enu_estadoFormulario
            Dim v_hdd As HiddenField = TryCast(FindControl("hddEstadoFormulario"), HiddenField)
            If v_hdd IsNot Nothing Then v_hdd.Value = CInt(v_enu_estado).ToString()
            Dim v_lbl As Label = TryCast(FindControl("lbl_estadoFormulario"), Label)
            If v_lbl IsNot Nothing Then v_lbl.Text = v_enu_estado.ToString()
            Dim v_pan As Panel = TryCast(FindControl("pan_formulario"), Panel)
            If v_pan IsNot Nothing Then v_pan.Enabled = (v_enu_estado <> enu_estadoFormulario.visualizacion)
            Dim v_btn As WebControl = TryCast(FindControl("imbGuardar"), WebControl)
            If v_btn IsNot Nothing Then v_btn.Visible = (v_enu_estado <> enu_estadoFormulario.visualizacion)
            ' A search takes any field empty: the button validates only when it saves.
            If TypeOf v_btn Is IButtonControl Then CType(v_btn, IButtonControl).CausesValidation = (v_enu_estado <> enu_estadoFormulario.busqueda)
        End Sub


        Public Overridable Sub s_limpiarControles()
        End Sub

        ''' <summary>The SQL WHERE body the grid applies in search; every form gives its own.</summary>
        Public Overridable Function f_str_obtenerFiltro() As String
            Return "1=1"
        End Function

        ''' <summary>Limits a subtype lookup to one document type and to the subtypes of the user's profile.</summary>
        Protected Function f_str_obtenerFiltroDocumento(ByVal p_enu_tipoDocumento As enu_tipoDocumento) As String
            Return "id_tipoDocumento=" & CInt(p_enu_tipoDocumento) & " and active=1 and id in (select id_subtipoDocumento from seg_perfil_subtipoDocumento where active=1 and id_perfil=" & CInt(Val(web.f_str_rolActual())) & ")"
        End Function

    End Class

End Namespace
