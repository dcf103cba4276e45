Imports samm_web

Partial Class controles_seg_doc_formaPago
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set in s_enlazar. As an instance field it does not survive a postback.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    '''******************************************************************************
    ''' <summary>procedimiento de carga de la página</summary>
    '''******************************************************************************
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Label text is kept in view state, so the resource texts are loaded only on the first
        ' request.
        If Not IsPostBack Then

            s_inicializarControles()

        End If

    End Sub

    '''******************************************************************************
    ''' <summary>Guarda o actualiza el valor en base de datos</summary>
    '''******************************************************************************
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click

        ' The same button saves in edit or duplicate mode and runs the search in search mode. In
        ' lock mode it does nothing.
        Select Case a_enu_estadoFormulario

            Case Is = samm_logica.enu_estadoFormulario.nuevo, _
                      samm_logica.enu_estadoFormulario.duplicar

                s_guardarFormulario()

                ' The grid is told only after a save that did not throw, so it reloads with the
                ' stored data.
                OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))

                ' This expects the master page to contain an UpdatePanel named upp_barra. If it
                ' doesn't, this line throws NullReferenceException.
                CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()

            Case Is = samm_logica.enu_estadoFormulario.busqueda

                OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))

        End Select

    End Sub

    '''******************************************************************************
    ''' <summary>muestra en un bocadillo la ayuda del campo si se activa la casilla correspondiente</summary>
    ''' 
    ''' <param name="sender">control que invoca este evento</param>
    ''' <param name="e">argumentos del evento</param>
    '''******************************************************************************
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chb_ayudaCampo.CheckedChanged

        If chb_ayudaCampo.Checked = True Then

            establecerToolTipAyuda()

        Else

            quitarToolTipAyuda()

        End If

    End Sub

    '''******************************************************************************
    ''' <summary>
    ''' Carga todos los textos localizados necesarios en la página
    ''' </summary>
    '''******************************************************************************
    Public Sub s_inicializarControles()

        lbl_formaPago.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_formaPago_formaPago_text")
        lbl_formaPago_codigo.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_formapago_formapago_codigo")
        lbl_diasPago.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_formapago_formapago_diasPago")


        vlsFormulario.HeaderText = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")

    End Sub

    '''******************************************************************************
    ''' <summary>cambia los estados de los controles en los diferentes modos de trabajo del formulario</summary>
    '''******************************************************************************
    Protected Overrides Sub s_cambiarEstadoControles()

        ' The base class runs first, then each mode sets its own CSS classes over it.
        MyBase.s_cambiarEstadoControles()

        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion Then

            s_ocultarControlesBusqueda()

            'ponemos los textos en modo bloqueo si es de tipo Bloqueo
            txt_formaPago.CssClass = "txt_formulario_blo"
            txt_formaPago_codigo.CssClass = "txt_formulario_blo"
            txt_diasPago.CssClass = "txt_entero_blo"

        End If

        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda Then

            ' Search mode starts with empty fields, so the first filter matches all rows.
            s_limpiarControles()

            s_mostrarControlesBusqueda()

            'ponemos los textos en modo búsqueda si es de tipo Busqueda
            txt_formaPago.CssClass = "txt_formulario_bus"
            txt_formaPago_codigo.CssClass = "txt_formulario_bus"
            txt_diasPago.CssClass = "txt_entero_bus"

        End If

        If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or _
           a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then

            s_ocultarControlesBusqueda()

            'ponemos los textos en modo normal si es de tipo Edicion o Duplicar
            txt_formaPago.CssClass = "txt_formulario"
            txt_formaPago_codigo.CssClass = "txt_formulario"
            txt_diasPago.CssClass = "txt_entero"

        End If

    End Sub

    '''******************************************************************************
    ''' <summary>limpia todos los controles de la página, los deja en blanco</summary>
    ''' 
    ''' <remarks>es llamado desde la interfaz</remarks>
    '''******************************************************************************
    Public Overrides Sub s_limpiarControles()

        txt_formaPago.Text = ""
        txt_formaPago_codigo.Text = ""
        txt_diasPago.Text = ""

    End Sub

    '''******************************************************************************
    ''' <summary>le da el foco al control txt_formaPago cuando se termina de cargar la pagina</summary>
    '''******************************************************************************
    Public Overrides Sub Focus()

        MyBase.Focus()
        ' The client id is used because that is the id the browser sees for this textbox.
        SetFocus(txt_formaPago.ClientID())

    End Sub

    '''******************************************************************************
    ''' <summary>carga los datos de una fila específica</summary>
    ''' <param name="p_int_idRegistro">id del registro a cargar</param>
    '''******************************************************************************
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)

        ' An id of zero or less leaves the fields and the form state as they were.
        If p_int_idRegistro > 0 Then

            'obtiene el registro
            Dim l_obj_registro As New capadatos.samm_datos.doc_formaPago(p_int_idRegistro, web.f_int_usuarioActual)

            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = l_obj_registro.f_str_getUid

            ' Editability is decided per record uid. Only records that are not editable load their
            ' referential fields.
            m_bol_registroEditable = samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "doc_formaPago")

            If Not m_bol_registroEditable Then
                'obtiene todos los campos referenciales que sean necesarios
                l_obj_registro.f_str_enlazarAuxiliares()
            End If

            'identificacion
            txt_formaPago.Text = l_obj_registro.a_str_formaPago
            txt_formaPago_codigo.Text = l_obj_registro.a_str_formaPago_codigo

            ' Records 1 and 2 always show fixed payment days (0 and 30) whatever is stored;
            ' s_guardarFormulario applies the same rule, so change both places together.
            If a_int_idRegistroSeleccionado = 1 Then
                txt_diasPago.Text = "0"
            ElseIf a_int_idRegistroSeleccionado = 2 Then
                txt_diasPago.Text = "30"
            Else
                txt_diasPago.Text = l_obj_registro.a_int_diasPago
            End If


            ' An editable record opens in edit mode only if the user has the matching permission.
            ' Every other case is read-only.
            If m_bol_registroEditable Then

                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    'se trata de un registro nuevo
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo

                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    'es un registro ya existente para editar
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo

                Else
                    'es un registro ya existente pero para consultar
                    a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion

                End If

            Else
                'es un registro ya existente pero para consultar
                a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.visualizacion

            End If

        End If

    End Sub

    '''******************************************************************************
    ''' <summary>guarda los datos del formulario en la base de datos</summary>
    ''' 
    ''' <remarks>Esta función es llamada desde la interfaz</remarks>
    '''******************************************************************************
    Public Sub s_guardarFormulario()

        'obtiene el objeto que se va a guardar
        Dim l_obj_registro As New capadatos.samm_datos.doc_formaPago(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        Dim l_str_error As String = ""

        ' CInt of an empty string throws, so a blank field is saved as 0 days.
        If txt_diasPago.Text = "" Then
            txt_diasPago.Text = 0
        End If

        'identificacion
        l_obj_registro.a_str_formaPago = txt_formaPago.Text
        l_obj_registro.a_str_formaPago_codigo = txt_formaPago_codigo.Text

        ' Same fixed values as in s_enlazar. Both the textbox and the record are overwritten, so
        ' user input for records 1 and 2 is never saved.
        If a_int_idRegistroSeleccionado = 1 Then
            txt_diasPago.Text = "0"
            l_obj_registro.a_int_diasPago = 0
        ElseIf a_int_idRegistroSeleccionado = 2 Then
            txt_diasPago.Text = "30"
            l_obj_registro.a_int_diasPago = 30
        Else
            l_obj_registro.a_int_diasPago = CInt(txt_diasPago.Text)
        End If


        If a_int_idRegistroSeleccionado = 0 Then
            'registro nuevo
            l_str_error = l_obj_registro.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)

            ' Copying the intermediate rows needs the new id that the insert has just set, so it
            ' must stay after the insert.
            If l_str_error = "" AndAlso a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Then

                l_str_error = samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("doc_formaPago", _
                                                                           a_int_idRegistroDuplicar, _
                                                                           l_obj_registro.a_int_id, _
                                                                           web.f_int_usuarioActual, _
                                                                           web.f_str_empresaActual("doc_formaPago"), _
                                                                           web.f_str_licencia(True))

            End If
        Else
            'registro existente
            l_str_error = l_obj_registro.f_strActualizar(Nothing)

        End If

        If l_str_error <> "" Then
            ' The resource message goes first, then the data layer text. Throwing here also stops
            ' the grid refresh and bar update in imbGuardar_Click.
            Throw New Exception(Resources.res_mensajes.errorGuardar & l_str_error)

        ElseIf a_int_idRegistroSeleccionado <> l_obj_registro.a_int_id Then
            'si el registro afectado es distinto al que se ve en el formulario
            'significa que se guardó un registro que no es editable por el usuario
            a_int_idRegistroSeleccionado = l_obj_registro.a_int_id
            s_cambiarEstadoControles()

        End If

    End Sub

    '''******************************************************************************
    ''' <summary>retorna el filtro definido segun los campos de busqueda</summary>
    '''******************************************************************************
    Public Overrides Function f_str_obtenerFiltro() As String

        ' Starting with "1=1" lets every condition be added as " and ...", and gives a filter that
        ' matches all rows when every field is empty.
        Dim l_str_filtro As String = "1=1"

        If Not txt_formaPago.Text = "" Then
            ' Quotes are doubled so the text stays inside the SQL literal. For example a'b becomes
            ' like '%a''b%'.
            l_str_filtro = l_str_filtro & " and [formaPago] like '%" & txt_formaPago.Text.Replace("'", "''") & "%'"
        End If

        If Not txt_formaPago_codigo.Text = "" Then
            l_str_filtro = l_str_filtro & " and [formaPago_codigo] like '%" & txt_formaPago_codigo.Text.Replace("'", "''") & "%'"
        End If


        If Not txt_diasPago.Text = "" Then
            Dim l_int_diasPago As Integer
            If Integer.TryParse(txt_diasPago.Text, l_int_diasPago) Then
                l_str_filtro = l_str_filtro & " and [diasPago] = " & CStr(l_int_diasPago)
            Else
                ' A number that can't be read gives a filter that matches nothing, rather than
                ' being ignored. For example "abc" becomes "1=1 and 1=0".
                l_str_filtro = l_str_filtro & " and 1=0"
            End If
        End If

        Return l_str_filtro

    End Function

    '''******************************************************************************
    ''' <summary>Modifica los atributos para mostrar las ayudas de campo cuando
    ''' le de click o hubique el foco en el control</summary>
    '''******************************************************************************
    Private Sub establecerToolTipAyuda()

        ' The help text goes inside a single-quoted script string, so a resource text that
        ' contains a single quote breaks the handler.
        txt_formaPago.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.doc_formapago_formapago + "')"
        txt_formaPago.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.doc_formapago_formapago + "')"
        txt_formaPago.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_formaPago.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_formaPago_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.doc_formapago_formapago_codigo + "')"
        txt_formaPago_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.doc_formapago_formapago_codigo + "')"
        txt_formaPago_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_formaPago_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"


        txt_diasPago.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.doc_formapago_formapago_dias + "')"
        txt_diasPago.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" + Resources.res_campoAyuda.doc_formapago_formapago_dias + "')"
        txt_diasPago.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_diasPago.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

    End Sub

    '''******************************************************************************
    ''' <summary>Quita el comportamiento para mostrar las ayudas de campo </summary>
    '''******************************************************************************
    Private Sub quitarToolTipAyuda()

        ' Only the show handlers are removed. The onblur and onkeypress handlers stay, and they
        ' only hide the tip.
        txt_formaPago.Attributes.Item("onclick") = ""
        txt_formaPago.Attributes.Item("onfocus") = ""

        txt_formaPago_codigo.Attributes.Item("onclick") = ""
        txt_formaPago_codigo.Attributes.Item("onfocus") = ""

        txt_diasPago.Attributes.Item("onclick") = ""
        txt_diasPago.Attributes.Item("onfocus") = ""

    End Sub

    '''******************************************************************************
    ''' <summary>muestra los controles que se usan en las busquedas</summary>
    '''******************************************************************************
    Private Sub s_mostrarControlesBusqueda()

    End Sub

    '''******************************************************************************
    ''' <summary>oculta los controles que se usan en las busquedas</summary>
    '''******************************************************************************
    Private Sub s_ocultarControlesBusqueda()

    End Sub

End Class
