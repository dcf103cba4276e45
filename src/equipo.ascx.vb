' A web user control that loads, edits, saves and searches equipment catalog records, and changes
' its behaviour according to the form state it inherits from formularioASCX. On the first request
' it fills the label texts and sets up the subtype lookup. s_enlazar loads a record by id, decides
' whether that record is editable, and sets the state to nuevo or visualizacion;
' s_cambiarEstadoControles then restyles the controls for that state. In nuevo or duplicar state
' the save button writes through s_guardarFormulario and asks the host to refresh its grid, and in
' busqueda state it sends the grid a filter built by f_str_obtenerFiltro. The methods share
' m_bol_registroEditable and the inherited selected-record id, which s_guardarFormulario updates
' after an insert.
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.UI.HtmlControls
Imports samm_controles.Controles

Imports AjaxControlToolkit
Imports samm_web
Imports samm_web.web
Imports samm_controles
Imports samm_logica

Partial Class controles_seg_cat_catalogo_equipo
    Inherits samm_web.formularioASCX

    ''' <summary>
    ''' Set by s_enlazar from Aplicacion.f_bol_registroEditable for the loaded record's uid. When it
    ''' is False, the lookups show the auxiliary description texts instead of selected ids and the
    ''' form is forced into visualizacion. As an instance field it lasts only for the request in
    ''' which s_enlazar ran.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

    '/*
    'Descripcion: Evento LOAD del web user control
    '*/
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs the setup only on the first request, so postbacks neither reload the labels nor
        ' rebind the subtype lookup with the query-string preselection.
        If Not Me.IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    '/*
    'Descripcion: Salva los datos del formulario en la base de datos
    '*/
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' Saving happens only in nuevo or duplicar state and searching only in busqueda state. In
        ' any other state, such as visualizacion, the button does nothing.
        If Me.a_enu_estadoformulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoformulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' s_guardarFormulario reports an invalid inventory code by filling lbl_mensaje and
            ' returning, and it throws when the insert or update fails. An empty label here
            ' therefore means the record was written.
            If lbl_mensaje.Text = "" Then
                ' Tells the host through OnActualizaGrilla that a record was saved, then forces an
                ' update of the master page's upp_barra UpdatePanel. If the master page has no
                ' control with that id, FindControl returns Nothing and the Update call throws.
                Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
                DirectCast(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
            End If
        ElseIf Me.a_enu_estadoformulario = enu_estadoFormulario.busqueda Then
            ' In search mode the command argument carries the whole filter string built from the
            ' current field values, under the command name "ActualizaGrilla".
            Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", Me.f_str_obtenerFiltro))
        End If
    End Sub
    '/*
    'Descripcion: Evento para mostrar/ocultar la ayuda en la forma
    '*/
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        ' Checking the box attaches the help-bubble handlers to every field, and unchecking it
        ' blanks the onclick and onfocus handlers again.
        If chb_ayudaCampo.Checked Then
            Me.establecerToolTipAyuda()
        Else
            Me.quitarToolTipAyuda()
        End If
    End Sub

    '/*
    'Descripcion: Carga los textos de los labels del formulario
    '*/
    Sub s_inicializarControles()
        ' Label captions come from the strongly typed res_metadata resources. Note that
        ' lbl_garantiaDias uses the garantiameses key, and its text box feeds a_int_garantiaMeses
        ' in s_enlazar and s_guardarFormulario.
        lbl_catalogo_equipo.Text = Resources.res_metadata.cat_catalogo_equipo_catalogo_equipo
        lbl_id_marca.Text = Resources.res_metadata.cat_catalogo_equipo_id_marca
        lbl_garantiaDias.Text = Resources.res_metadata.cat_catalogo_equipo_garantiameses
        lbl_garantiaHoras.Text = Resources.res_metadata.cat_catalogo_equipo_garantiahoras
        lbl_manejaHorometro.Text = Resources.res_metadata.cat_catalogo_equipo_manejahorometro

        lbl_catalogo_codigo.Text = Resources.res_metadata.cat_catalogo_catalogo_codigo
        lbl_id_familia.Text = Resources.res_metadata.cat_catalogo_id_familia

        lbl_id_subTipoCatalogo.Text = Resources.res_metadata.cat_catalogo_id_subtipocatalogo

        lbl_id_impuesto.Text = Resources.res_metadata.cat_catalogo_id_impuesto

        lbl_codigoInventario.Text = Resources.res_metadata.cat_catalogo_codigoinventario
        lbl_precioVenta.Text = Resources.res_metadata.cat_catalogo_precioventa
        lbl_tiempoConsecucion.Text = Resources.res_metadata.cat_catalogo_tiempoconsecucion
        lbl_esNacional.Text = Resources.res_metadata.cat_catalogo_esnacional

        ' The concatenation yields the fixed filter text "id_tipoCatalogo=1" for the subtype
        ' lookup.
        DirectCast(bus_subTipoCatalogo, samm_controles.busquedaAvanzada).a_str_filtros = "id_tipoCatalogo=" & 1
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

        'Establecer el filtro si se seleccionó un subtipo de catalogo
        If Request.QueryString.Item("t") <> "" Then
            ' When query-string key "t" is present and non-empty, the subtype lookup is narrowed
            ' to that single id and preselected. A missing key gives Nothing, which VB compares as
            ' equal to "", so the block is skipped. A non-numeric value makes CInt throw.
            DirectCast(bus_subTipoCatalogo, samm_controles.busquedaAvanzada).a_str_filtroTemporal = "id=" & CInt(Request.QueryString.Item("t"))
            bus_subTipoCatalogo.ValorSeleccionado = Request.QueryString.Item("t")
        End If
        bus_subTipoCatalogo.s_enlazar()

        ' Unlike the labels above, this caption is looked up at run time by resource file name and
        ' key through web.f_str_textoDesdeArchivoRecurso.
        lbl_descripcion.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "cat_catalogo_descripcion")
        lbl_bloquearCostear.Text = Resources.res_metadata.cat_catalogo_bloquearcostear

        ' Both price extenders accept the current culture's currency decimal separator as a valid
        ' character, for example "." under en-US or "," under es-ES.
        ftb_precioVenta.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        ftb_precioVenta_bus.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator

        ' Only when that separator is a comma do both price boxes get the client pulsaNumero
        ' keypress handler; in a "." culture nothing extra is attached.
        If ftb_precioVenta.ValidChars = "," Then
            txt_precioVenta.Attributes.Add("onkeypress", "javascript:return pulsaNumero(event,this.id);")
            txt_precioVenta_bus.Attributes.Add("onkeypress", "javascript:return pulsaNumero(event,this.id);")
        End If
    End Sub

    '/*
    'Descripcion: Cambia el estado de los controles, para ajustarlos al estado del formulario
    '*/
    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base behaviour runs first, then three independent checks apply per-state styling.
        ' visualizacion uses "_blo" classes, busqueda uses "_bus" classes, and nuevo or duplicar
        ' use the plain classes. A state that none of the checks match keeps only what the base
        ' did.
        MyBase.s_cambiarEstadoControles()
        ' In read-only display the range inputs are hidden and the marca lookup stops being
        ' mandatory.
        If Me.a_enu_estadoformulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            s_quitarPropiedadesEdicion()

            txt_catalogo_equipo.CssClass = "txt_formulario_blo"
            DirectCast(bus_marca, samm_controles.busquedaAvanzada).CssClass = "_blo"
            txt_garantiaDias.CssClass = "txt_entero_blo"
            txt_garantiaHoras.CssClass = "txt_entero_blo"
            rbl_manejaHorometro.CssClass = "rbl_blo"

            Dim obj_catalogo As New capadatos.samm_datos.cat_catalogo(Me.a_int_idRegistroSeleccionado,
                                                                      web.f_int_usuarioActual())
            txt_catalogo_codigo.CssClass = "txt_formulario_blo"
            DirectCast(bus_familia, samm_controles.busquedaAvanzada).CssClass = "_blo"
            DirectCast(bus_subTipoCatalogo, samm_controles.busquedaAvanzada).CssClass = "_blo"
            txt_codigoInventario.CssClass = "txt_formulario_blo"
            txt_precioVenta.CssClass = "txt_precio_blo"
            txt_tiempoConsecucion.CssClass = "txt_entero_blo"
            rbl_esNacional.CssClass = "rbl_blo"
            DirectCast(bus_impuesto, samm_controles.busquedaAvanzada).CssClass = "_blo"
            txt_descripcion.CssClass = "txt_formulario_blo"
            rbl_bloquearCostear.CssClass = "rbl_blo"

        End If
        ' Search mode clears all fields first so a search starts blank. It then shows the
        ' upper-bound range inputs and drops the mandatory flag on marca.
        If Me.a_enu_estadoformulario = enu_estadoFormulario.busqueda Then
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            s_quitarPropiedadesEdicion()

            txt_catalogo_equipo.CssClass = "txt_formulario_bus"
            DirectCast(bus_marca, samm_controles.busquedaAvanzada).CssClass = "_bus"
            txt_garantiaDias.CssClass = "txt_entero_bus"
            txt_garantiaHoras.CssClass = "txt_entero_bus"
            rbl_manejaHorometro.CssClass = "rbl_bus"

            Dim obj_catalogo As New capadatos.samm_datos.cat_catalogo(Me.a_int_idRegistroSeleccionado,
                                                                       web.f_int_usuarioActual())
            txt_catalogo_codigo.CssClass = "txt_formulario_bus"
            DirectCast(bus_familia, samm_controles.busquedaAvanzada).CssClass = "_bus"
            DirectCast(bus_subTipoCatalogo, samm_controles.busquedaAvanzada).CssClass = "_bus"
            txt_codigoInventario.CssClass = "txt_formulario_bus"
            txt_precioVenta.CssClass = "txt_precio_bus"
            txt_tiempoConsecucion.CssClass = "txt_entero_bus"
            rbl_esNacional.CssClass = "rbl_bus"
            DirectCast(bus_impuesto, samm_controles.busquedaAvanzada).CssClass = "_bus"
            txt_descripcion.CssClass = "txt_formulario_bus"
            rbl_bloquearCostear.CssClass = "rbl_bus"
        End If
        ' In nuevo or duplicar state the range inputs are hidden and marca becomes a required
        ' lookup in validation group "form".
        If (Me.a_enu_estadoformulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoformulario = enu_estadoFormulario.duplicar) Then
            s_ocultarControlesBusqueda()
            s_controlesEdicion()

            txt_catalogo_equipo.CssClass = "txt_formulario"
            DirectCast(bus_marca, samm_controles.busquedaAvanzada).CssClass = ""
            txt_garantiaDias.CssClass = "txt_entero"
            txt_garantiaHoras.CssClass = "txt_entero"
            rbl_manejaHorometro.CssClass = "rbl"

            Dim obj_catalogo As New capadatos.samm_datos.cat_catalogo(Me.a_int_idRegistroSeleccionado,
                                                                      web.f_int_usuarioActual())
            txt_catalogo_codigo.CssClass = "txt_formulario"
            DirectCast(bus_familia, samm_controles.busquedaAvanzada).CssClass = ""
            DirectCast(bus_subTipoCatalogo, samm_controles.busquedaAvanzada).CssClass = ""
            txt_codigoInventario.CssClass = "txt_formulario"
            txt_precioVenta.CssClass = "txt_precio"
            txt_tiempoConsecucion.CssClass = "txt_entero"
            rbl_esNacional.CssClass = "rbl"
            DirectCast(bus_impuesto, samm_controles.busquedaAvanzada).CssClass = ""
            txt_descripcion.CssClass = "txt_formulario"
            rbl_bloquearCostear.CssClass = "rbl"

            ' Only when no record is selected (id 0) is bloquearCostear preset to "0". With a
            ' selected id, the value loaded by s_enlazar stays.
            If Me.a_int_idRegistroSeleccionado = 0 Then
                rbl_bloquearCostear.SelectedValue = 0
            End If
        End If
    End Sub

    '/*
    'Descripcion: Limpia los datos introducidos en los controles del formulario
    '*/
    Overrides Sub s_limpiarControles()
        ' Empties every input, including the lookups through s_limpiar. Assigning Nothing to a
        ' radio list's SelectedValue clears its selection, so the radio filters in
        ' f_str_obtenerFiltro then see "". The upper-bound _bus boxes are not cleared here.
        txt_catalogo_equipo.Text = ""
        bus_marca.s_limpiar()
        txt_garantiaDias.Text = ""
        txt_garantiaHoras.Text = ""
        rbl_manejaHorometro.SelectedValue = Nothing

        txt_catalogo_codigo.Text = ""
        bus_familia.s_limpiar()
        bus_subTipoCatalogo.s_limpiar()
        txt_codigoInventario.Text = ""
        txt_precioVenta.Text = ""
        txt_tiempoConsecucion.Text = ""
        rbl_esNacional.SelectedValue = Nothing
        bus_impuesto.s_limpiar()
        txt_descripcion.Texto = ""
        rbl_bloquearCostear.SelectedValue = Nothing
    End Sub

    '/*
    'Descripcion: Establece el foco en el primer elemento editable del formulario
    '*/
    Overrides Sub Focus()
        ' The client id is passed so that focus lands on the rendered equipment-name text box
        ' rather than on the control container.
        MyBase.Focus()
        SetFocus(txt_catalogo_equipo.ClientID)
    End Sub

    '/*
    'Descripcion: Obtiene desde la base de datos 
    '             la informacion del registro especificado.
    '*/
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' An id of 0 or less leaves the form unchanged: nothing is loaded and the state is not
        ' touched. Otherwise the record is loaded with the current user's id, and its id and uid
        ' become the form's selection.
        If p_int_idRegistro > 0 Then
            Dim obj_catalogo_equipo As New capadatos.samm_datos.cat_catalogo_equipo(p_int_idRegistro,
                                                                                web.f_int_usuarioActual())
            Me.a_int_idRegistroSeleccionado = p_int_idRegistro
            Me.a_str_uid = obj_catalogo_equipo.f_str_getUid
            ' Editability is checked per record uid against the table name "cat_catalogo.equipo".
            m_bol_registroEditable = (samm_logica.Aplicacion.f_bol_registroEditable(a_str_uid, "cat_catalogo.equipo"))
            ' Only records that are not editable load their auxiliary texts, such as
            ' a_str_marca_aux, which are used below in place of ids.
            If Not m_bol_registroEditable Then
                obj_catalogo_equipo.f_str_enlazarAuxiliares()
            End If
            txt_catalogo_equipo.Text = obj_catalogo_equipo.a_str_catalogo_equipo
            ' For an editable record, each lookup gets the stored id and its free text is cleared.
            ' For a locked record only the text is set, from the _aux field. Familia, subtipo and
            ' impuesto follow the same pattern below.
            If m_bol_registroEditable Then
                bus_marca.ValorSeleccionado = obj_catalogo_equipo.a_int_id_marca
                bus_marca.a_str_texto = ""
            Else
                bus_marca.a_str_texto = obj_catalogo_equipo.a_str_marca_aux
            End If
            ' The warranty in months goes into txt_garantiaDias. Integer values become Text
            ' through VB's implicit conversion.
            txt_garantiaDias.Text = obj_catalogo_equipo.a_int_garantiaMeses
            txt_garantiaHoras.Text = obj_catalogo_equipo.a_int_garantiaHoras
            ' Boolean flags map to the radio values "1" and "0". esNacional and bloquearCostear
            ' are mapped the same way further down.
            If obj_catalogo_equipo.a_bol_manejaHorometro Then
                rbl_manejaHorometro.SelectedValue = "1"
            Else
                rbl_manejaHorometro.SelectedValue = "0"
            End If

            Dim obj_catalogo As New capadatos.samm_datos.cat_catalogo(p_int_idRegistro, web.f_int_usuarioActual())
            txt_catalogo_codigo.Text = obj_catalogo_equipo.a_str_catalogo_codigo

            If m_bol_registroEditable Then
                bus_familia.ValorSeleccionado = obj_catalogo_equipo.a_int_id_familia
                bus_familia.a_str_texto = ""
            Else
                bus_familia.a_str_texto = obj_catalogo_equipo.a_str_familia_aux
            End If

            If m_bol_registroEditable Then
                bus_subTipoCatalogo.ValorSeleccionado = obj_catalogo_equipo.a_int_id_subTipoCatalogo
                bus_subTipoCatalogo.a_str_texto = ""
            Else
                bus_subTipoCatalogo.a_str_texto = obj_catalogo_equipo.a_str_subTipoCatalogo_aux
            End If

            If m_bol_registroEditable Then
                bus_impuesto.ValorSeleccionado = obj_catalogo_equipo.a_int_id_impuesto
                bus_impuesto.a_str_texto = ""
            Else
                bus_impuesto.a_str_texto = obj_catalogo_equipo.a_str_impuesto_aux
            End If

            txt_descripcion.Texto = obj_catalogo_equipo.a_str_descripcion
            txt_codigoInventario.Text = obj_catalogo_equipo.a_str_codigoInventario
            ' The "F" format writes fixed-point digits with the current culture's default
            ' precision and no grouping, for example 1234.5 becomes "1234.50" under en-US or
            ' "1234,50" under es-ES.
            txt_precioVenta.Text = String.Format("{0:F}", obj_catalogo_equipo.a_dbl_precioVenta)
            txt_tiempoConsecucion.Text = obj_catalogo_equipo.a_int_tiempoConsecucion

            ' The flags are read through the cat_catalogo type rather than directly on the
            ' equipment object.
            If DirectCast(obj_catalogo_equipo, capadatos.samm_datos.cat_catalogo).a_bol_esNacional Then
                rbl_esNacional.SelectedValue = "1"
            Else
                rbl_esNacional.SelectedValue = "0"
            End If

            If DirectCast(obj_catalogo_equipo, capadatos.samm_datos.cat_catalogo).a_bol_bloquearCostear Then
                rbl_bloquearCostear.SelectedValue = "1"
            Else
                rbl_bloquearCostear.SelectedValue = "0"
            End If

            ' An editable record opens in nuevo, which doubles as edit mode, only when the
            ' matching permission holds. For example, an editable record with a_bln_puedeEditar
            ' False opens in visualizacion. Because the selected id was just set to a positive
            ' value, the id-0 branch cannot match on this path.
            If m_bol_registroEditable Then
                If Me.a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    Me.a_enu_estadoformulario = enu_estadoFormulario.nuevo
                ElseIf Me.a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    Me.a_enu_estadoformulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoformulario = enu_estadoFormulario.visualizacion
                End If
            Else
                Me.a_enu_estadoformulario = enu_estadoFormulario.visualizacion
            End If
        End If
    End Sub

    '/*
    'Descripcion: Graba los datos del formulario en la base de datos
    '*/
    Public Sub s_guardarFormulario()

        ' Writes the form into a data object built for the selected id, where 0 means insert and
        ' any other value means update. Fields the user left empty or unselected keep whatever the
        ' constructor loaded.
        Dim obj_catalogo_equipo As New capadatos.samm_datos.cat_catalogo_equipo(a_int_idRegistroSeleccionado,
                                                                                web.f_int_usuarioActual())
        Dim str_resultado As String = ""
        Dim obj_catalogo As capadatos.samm_datos.cat_catalogo

        Dim str_validar As String


        obj_catalogo_equipo.a_str_catalogo_equipo = txt_catalogo_equipo.Text
        ' A lookup value of -1 is treated as no selection, so the object's id is left as loaded.
        ' Familia, subtipo and impuesto are handled the same way.
        If Not (bus_marca.ValorSeleccionado = -1) Then
            obj_catalogo_equipo.a_int_id_marca = bus_marca.ValorSeleccionado
        End If
        ' An empty months box leaves the loaded value, but an empty hours box forces 0.
        ' Non-numeric text fails VB's implicit string-to-Integer conversion with an
        ' InvalidCastException.
        If txt_garantiaDias.Text <> "" Then
            obj_catalogo_equipo.a_int_garantiaMeses = txt_garantiaDias.Text
        End If
        If txt_garantiaHoras.Text <> "" Then
            obj_catalogo_equipo.a_int_garantiaHoras = txt_garantiaHoras.Text
        Else
            obj_catalogo_equipo.a_int_garantiaHoras = 0
        End If

        ' Comparing with Nothing in VB is the same as comparing with "", so this means a radio
        ' item is selected. VB converts "1" to True and "0" to False.
        If rbl_manejaHorometro.SelectedValue <> Nothing Then
            obj_catalogo_equipo.a_bol_manejaHorometro = rbl_manejaHorometro.SelectedValue
        End If


        obj_catalogo = New capadatos.samm_datos.cat_catalogo(a_int_idRegistroSeleccionado,
                                                             web.f_int_usuarioActual())
        obj_catalogo_equipo.a_str_catalogo_codigo = txt_catalogo_codigo.Text
        ' The inventory code is validated against the current id and the company for
        ' "cat_catalogo" before anything is written. A non-empty result is the reason it was
        ' rejected.
        str_validar = samm_logica.Catalogo.f_str_validarCodigo(txt_codigoInventario.Text,
                                                               a_int_idRegistroSeleccionado,
                                                               web.f_str_empresaActual("cat_catalogo"))
        If str_validar = "" Then
            obj_catalogo_equipo.a_str_codigoInventario = txt_codigoInventario.Text
            lbl_mensaje.Text = ""
        Else
            ' The reason is shown after the codigoNoValido prefix, and the method returns without
            ' writing. Values already copied stay only on the local object, and imbGuardar_Click
            ' sees the message and skips the grid refresh.
            lbl_mensaje.Text = Resources.res_mensajes.codigoNoValido & ": " & str_validar
            Exit Sub
        End If
        If Not (bus_familia.ValorSeleccionado = -1) Then
            obj_catalogo_equipo.a_int_id_familia = bus_familia.ValorSeleccionado
        End If
        If Not (bus_subTipoCatalogo.ValorSeleccionado = -1) Then
            obj_catalogo_equipo.a_int_id_subTipoCatalogo = bus_subTipoCatalogo.ValorSeleccionado
        End If
        If Not (bus_impuesto.ValorSeleccionado = -1) Then
            obj_catalogo_equipo.a_int_id_impuesto = bus_impuesto.ValorSeleccionado
        End If

        obj_catalogo_equipo.a_str_descripcion = txt_descripcion.Texto

        ' The price text is converted with the current culture, so "12,50" under es-ES becomes
        ' 12.5. An empty box stores 0.
        If txt_precioVenta.Text <> "" Then
            obj_catalogo_equipo.a_dbl_precioVenta = txt_precioVenta.Text
        Else
            obj_catalogo_equipo.a_dbl_precioVenta = 0
        End If

        ' An empty box stores 0 rather than keeping the loaded value.
        If txt_tiempoConsecucion.Text <> "" Then
            obj_catalogo_equipo.a_int_tiempoConsecucion = txt_tiempoConsecucion.Text
        Else
            obj_catalogo_equipo.a_int_tiempoConsecucion = 0
        End If

        If rbl_bloquearCostear.SelectedValue <> Nothing Then
            obj_catalogo_equipo.a_bol_bloquearCostear = rbl_bloquearCostear.SelectedValue
        End If

        If rbl_esNacional.SelectedValue <> Nothing Then
            obj_catalogo_equipo.a_bol_esNacional = rbl_esNacional.SelectedValue
        End If


        ' Id 0 inserts under the licence and current company. In duplicar state, a successful
        ' insert is followed by copying the intermediate-table rows of a_int_idRegistroDuplicar to
        ' the new id read from a_int_id. Any message from that copy is appended to the result.
        If Me.a_int_idRegistroSeleccionado = 0 Then
            str_resultado = obj_catalogo_equipo.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)

            If str_resultado = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                'Duplicaste registro
                str_resultado &= samm_logica.Aplicacion.f_str_duplicarRegistroEnIntermedias("cat_catalogo.equipo",
                                                                           Me.a_int_idRegistroDuplicar,
                                                                           obj_catalogo_equipo.a_int_id,
                                                                           web.f_int_usuarioActual(),
                                                                           web.f_str_empresaActual("cat_catalogo.equipo"),
                                                                           web.f_str_licencia(True))
            End If
        Else
            ' A selected id updates the existing record in place.
            str_resultado = obj_catalogo_equipo.f_strActualizar(Nothing)
        End If
        ' Any non-empty result becomes an exception prefixed with errorGuardar. It propagates out
        ' of imbGuardar_Click before the grid refresh runs.
        If str_resultado <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & str_resultado)
        Else
            ' After a first insert the object's id differs from the form's 0, so the form adopts
            ' the new id and reapplies the state styling. Later saves then update instead of
            ' inserting again. On an update the ids match and nothing changes.
            If Me.a_int_idRegistroSeleccionado <> obj_catalogo_equipo.a_int_id Then
                Me.a_int_idRegistroSeleccionado = obj_catalogo_equipo.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    '/*
    'Descripcion: Retorna el filtro a efectuar sobre la grilla de registros
    '*/
    Overrides Function f_str_obtenerFiltro() As String

        ' Builds a SQL-style condition for the grid. The seed "1=1" lets every criterion be
        ' appended with " and ". For example, name "ab" with marca 5 gives "1=1 and
        ' [catalogo.equipo] like '%ab%' and [id_marca] =5".
        Dim str_filtro As String = "1=1"

        If txt_catalogo_equipo.Text <> "" Then
            ' Single quotes are doubled so the text stays inside the literal, for example O'Neil
            ' becomes '%O''Neil%'.
            str_filtro = str_filtro & " and [catalogo.equipo] like '%" & txt_catalogo_equipo.Text.Replace("'", "''") & "%'"
        End If

        If Not (bus_marca.ValorSeleccionado = -1) Then
            str_filtro = str_filtro & " and [id_marca] =" & bus_marca.ValorSeleccionado
        End If

        ' For range fields, the main box is the lower bound (>=) and its _bus box is the upper
        ' bound (<=). Empty or non-numeric entries are skipped. For example, 6 and 12 add " and
        ' [garantiaMeses] >= 6 and [garantiaMeses] <= 12".
        If txt_garantiaDias.Text <> "" AndAlso IsNumeric(txt_garantiaDias.Text) Then
            str_filtro = str_filtro & " and [garantiaMeses] >= " & txt_garantiaDias.Text
        End If
        If txt_garantiaDias_bus.Text <> "" AndAlso IsNumeric(txt_garantiaDias_bus.Text) Then
            str_filtro = str_filtro & " and [garantiaMeses] <= " & txt_garantiaDias_bus.Text
        End If

        If txt_garantiaHoras.Text <> "" AndAlso IsNumeric(txt_garantiaHoras.Text) Then
            str_filtro = str_filtro & " and [garantiaHoras] >= " & txt_garantiaHoras.Text
        End If
        If txt_garantiaHoras_bus.Text <> "" AndAlso IsNumeric(txt_garantiaHoras_bus.Text) Then
            str_filtro = str_filtro & " and [garantiaHoras] <= " & txt_garantiaHoras_bus.Text
        End If

        ' The selected radio value ("1" or "0") is appended as is. An empty SelectedValue means no
        ' selection, so no condition is added.
        If rbl_manejaHorometro.SelectedValue <> "" Then
            str_filtro = str_filtro & " and [manejaHorometro] = " & rbl_manejaHorometro.SelectedValue
        End If

        If txt_catalogo_codigo.Text <> "" Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_catalogo_codigo] like '%" & txt_catalogo_codigo.Text.Replace("'", "''") & "%'"
        End If

        ' Expands the chosen family to its descendants, at most five levels deep. Each level
        ' queries the children of the previous level's ids, and the IN list joins the ids of every
        ' non-empty level. For example, with 3→7→12: level one {3,7}, level two {7,12}, level
        ' three {12}, level four empty, giving "in (3,7,7,12,12 )". Overlapping levels repeat ids,
        ' and descendants below the fifth level are not included.
        If Not (bus_familia.ValorSeleccionado = -1) Then

            ' The first level is the selected family itself plus its direct children, so both
            ' id_familia = X and id = X rows are returned.
            Dim obj_tbl As DataTable = capadatos.samm_datos.gen_familia.f_dttgen_familias("id_familia = " &
                                               bus_familia.ValorSeleccionado & " or id =" &
                                               bus_familia.ValorSeleccionado, "", "", web.f_str_empresaActual)
            If obj_tbl.Rows.Count > 0 Then
                'obtiene todos los hijos de las familia "padre"
                Dim obj_tbl4 As DataTable = capadatos.samm_datos.gen_familia.f_dttgen_familias("id_familia in (" _
                                              & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl, "id", ",") _
                                              & ")", "", "", web.f_str_empresaActual)

                ' The deeper levels are only queried when the level above returned rows, so the
                ' nesting below stops at the first empty level.
                If obj_tbl4.Rows.Count > 0 Then
                    'Obtiene una tercera capa 
                    Dim obj_tbl3 As DataTable = capadatos.samm_datos.gen_familia.f_dttgen_familias("id_familia in (" _
                                                  & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl4, "id", ",") _
                                                  & ")", "", "", web.f_str_empresaActual)


                    If obj_tbl3.Rows.Count > 0 Then
                        'obtiene una cuarta capa
                        Dim obj_tbl2 As DataTable = capadatos.samm_datos.gen_familia.f_dttgen_familias("id_familia in (" _
                                                      & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl3, "id", ",") _
                                                      & ")", "", "", web.f_str_empresaActual)
                        If obj_tbl2.Rows.Count > 0 Then
                            'obtiene una quinta capa
                            Dim obj_tbl1 As DataTable = capadatos.samm_datos.gen_familia.f_dttgen_familias("id_familia in (" _
                                                          & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl2, "id", ",") _
                                                          & ")", "", "", web.f_str_empresaActual)
                            If obj_tbl1.Rows.Count > 0 Then
                                str_filtro = str_filtro & " and [cat_catalogo_equipo_id_familia] in (" _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl4, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl3, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl2, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl1, "id", ",") & " )"
                            Else
                                str_filtro = str_filtro & " and [cat_catalogo_equipo_id_familia] in (" _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl4, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl3, "id", ",") & "," _
                                             & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl2, "id", ",") & " )"
                            End If

                        Else
                            str_filtro = str_filtro & " and [cat_catalogo_equipo_id_familia] in (" _
                                         & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl, "id", ",") & "," _
                                         & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl4, "id", ",") & "," _
                                         & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl3, "id", ",") & " )"
                        End If

                    Else
                        str_filtro = str_filtro & " and [cat_catalogo_equipo_id_familia] in (" _
                                                    & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl, "id", ",") & "," _
                                                    & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl4, "id", ",") _
                                                    & " )"
                    End If
                Else
                    str_filtro = str_filtro & " and [cat_catalogo_equipo_id_familia] in (" _
                                 & samm_logica.Miscelanea.f_str_campoToComas(obj_tbl, "id", ",") _
                                 & ")"
                End If

            Else
                ' When the selected family has neither a row nor children in gen_familia, the
                ' filter falls back to plain equality on the selected id.
                If Not (bus_familia.ValorSeleccionado = -1) Then
                    str_filtro = str_filtro & " and [cat_catalogo_equipo_id_familia] =" & bus_familia.ValorSeleccionado
                End If
            End If

        End If

        If Not (bus_subTipoCatalogo.ValorSeleccionado = -1) Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_id_subTipoCatalogo] =" & bus_subTipoCatalogo.ValorSeleccionado
        End If

        If txt_codigoInventario.Text <> "" Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_codigoInventario] like '%" & txt_codigoInventario.Text.Replace("'", "''") & "%'"
        End If

        ' The comma is replaced with a point so the filter text carries a point decimal, for
        ' example "12,5" is written as ">= 12.5". The upper bound from txt_precioVenta_bus is
        ' handled the same way.
        If txt_precioVenta.Text <> "" AndAlso IsNumeric(txt_precioVenta.Text) Then
            Dim str_precio As String
            str_precio = txt_precioVenta.Text
            str_precio = str_precio.Replace(",", ".")

            str_filtro = str_filtro & " and [cat_catalogo_equipo_precioVenta] >= " & str_precio
        End If
        If txt_precioVenta_bus.Text <> "" AndAlso IsNumeric(txt_precioVenta_bus.Text) Then
            Dim str_precio As String
            str_precio = txt_precioVenta_bus.Text
            str_precio = str_precio.Replace(",", ".")

            str_filtro = str_filtro & " and [cat_catalogo_equipo_precioVenta] <= " & str_precio
        End If


        ' The lower and upper bounds for tiempoConsecucion follow the same >= and <= pattern as
        ' the warranty fields.
        If txt_tiempoConsecucion.Text <> "" AndAlso IsNumeric(txt_tiempoConsecucion.Text) Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_tiempoConsecucion] >= " & txt_tiempoConsecucion.Text
        End If
        If txt_tiempoConsecucion_bus.Text <> "" AndAlso IsNumeric(txt_tiempoConsecucion_bus.Text) Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_tiempoConsecucion] <= " & txt_tiempoConsecucion_bus.Text
        End If

        If rbl_esNacional.SelectedValue <> "" Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_esNacional] = " & rbl_esNacional.SelectedValue
        End If

        If Not (bus_impuesto.ValorSeleccionado = -1) Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_id_impuesto] =" & bus_impuesto.ValorSeleccionado
        End If

        ' The description control exposes its value through Texto, not Text, and is matched as a
        ' quote-escaped substring.
        If Not (txt_descripcion.Texto = "") Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_descripcion] like '%" & txt_descripcion.Texto.Replace("'", "''") & "%'"
        End If

        If rbl_bloquearCostear.SelectedValue <> Nothing Then
            str_filtro = str_filtro & " and [cat_catalogo_equipo_bloquearCostear] = " & rbl_bloquearCostear.SelectedValue
        End If

        ' The result is returned by assigning to the function name.
        f_str_obtenerFiltro = str_filtro

    End Function

    '/*
    'Descripcion: Metodo para ponerle tooptip a los controles del formulario
    '*/
    Private Sub establecerToolTipAyuda()



        ' Each text box shows its help text in a bubble on click or focus, with the text embedded
        ' as a single-quoted JavaScript argument, and hides 'tbl_bocadillo' on blur or keypress.
        ' The lookups and the description control take their help text through their own
        ' textoBocadillo or TextoBocadillo property.
        txt_catalogo_equipo.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_catalogo_equipo & "')")
        txt_catalogo_equipo.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_catalogo_equipo & "')")
        txt_catalogo_equipo.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_catalogo_equipo.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")


        bus_marca.textoBocadillo = Resources.res_campoAyuda.cat_catalogo_equipo_id_marca


        txt_garantiaDias.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_garantiameses & "')")
        txt_garantiaDias.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_garantiameses & "')")
        txt_garantiaDias.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_garantiaDias.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        txt_garantiaHoras.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_garantiahoras & "')")
        txt_garantiaHoras.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_garantiahoras & "')")
        txt_garantiaHoras.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_garantiaHoras.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")
        rbl_manejaHorometro.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_manejahorometro & "')")
        rbl_manejaHorometro.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_equipo_manejahorometro & "')")
        ' On radio lists, entering with the mouse clears document.onmousedown and leaving restores
        ' ocultar_bocadillo. A press inside the list therefore does not run that handler, while a
        ' press elsewhere does.
        rbl_manejaHorometro.Attributes.Add("onmouseover", "document.onmousedown = null;")
        rbl_manejaHorometro.Attributes.Add("onmouseout", "document.onmousedown=ocultar_bocadillo;")

        txt_catalogo_codigo.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_catalogo_codigo & "')")
        txt_catalogo_codigo.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_catalogo_codigo & "')")
        txt_catalogo_codigo.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_catalogo_codigo.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        bus_familia.textoBocadillo = Resources.res_campoAyuda.cat_catalogo_id_familia

        bus_subTipoCatalogo.textoBocadillo = Resources.res_campoAyuda.cat_catalogo_id_subtipocatalogo

        txt_codigoInventario.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_codigoinventario & "')")
        txt_codigoInventario.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_codigoinventario & "')")
        txt_codigoInventario.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_codigoInventario.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        txt_precioVenta.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_precioventa & "')")
        txt_precioVenta.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_precioventa & "')")
        txt_precioVenta.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_precioVenta.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        txt_tiempoConsecucion.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_tiempoconsecucion & "')")
        txt_tiempoConsecucion.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_tiempoconsecucion & "')")
        txt_tiempoConsecucion.Attributes.Add("onblur", "javascript: ocultar('tbl_bocadillo');")
        txt_tiempoConsecucion.Attributes.Add("onkeypress", "javascript: ocultar('tbl_bocadillo');")

        rbl_esNacional.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_esnacional & "')")
        rbl_esNacional.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_esnacional & "')")
        rbl_esNacional.Attributes.Add("onmouseover", "document.onmousedown = null;")
        rbl_esNacional.Attributes.Add("onmouseout", "document.onmousedown=ocultar_bocadillo;")


        bus_impuesto.textoBocadillo = Resources.res_campoAyuda.cat_catalogo_id_impuesto

        txt_descripcion.TextoBocadillo = Resources.res_campoAyuda.cat_catalogo_descripcion

        rbl_bloquearCostear.Attributes.Add("onclick", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_bloquearcostear & "')")
        rbl_bloquearCostear.Attributes.Add("onfocus", "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_catalogo_bloquearcostear & "')")
        rbl_bloquearCostear.Attributes.Add("onmouseover", "document.onmousedown = null;")
        rbl_bloquearCostear.Attributes.Add("onmouseout", "document.onmousedown=ocultar_bocadillo;")

    End Sub

    '/*
    'Descripcion: Quita el tooptip a los controles del formulario
    '*/
    Private Sub quitarToolTipAyuda()

        ' Only the onclick and onfocus handlers are blanked. The onblur and onkeypress handlers,
        ' and the radio lists' onmouseover and onmouseout, remain as establecerToolTipAyuda set
        ' them.
        txt_catalogo_equipo.Attributes.Add("onclick", "")
        txt_catalogo_equipo.Attributes.Add("onfocus", "")

        bus_marca.textoBocadillo = ""


        txt_garantiaDias.Attributes.Add("onclick", "")
        txt_garantiaDias.Attributes.Add("onfocus", "")
        txt_garantiaHoras.Attributes.Add("onclick", "")
        txt_garantiaHoras.Attributes.Add("onfocus", "")
        rbl_manejaHorometro.Attributes.Add("onclick", "")
        rbl_manejaHorometro.Attributes.Add("onfocus", "")

        txt_catalogo_codigo.Attributes.Add("onclick", "")
        txt_catalogo_codigo.Attributes.Add("onfocus", "")

        bus_familia.textoBocadillo = ""

        bus_subTipoCatalogo.textoBocadillo = ""

        txt_codigoInventario.Attributes.Add("onclick", "")
        txt_codigoInventario.Attributes.Add("onfocus", "")

        txt_precioVenta.Attributes.Add("onclick", "")
        txt_precioVenta.Attributes.Add("onfocus", "")

        txt_tiempoConsecucion.Attributes.Add("onclick", "")
        txt_tiempoConsecucion.Attributes.Add("onfocus", "")

        rbl_esNacional.Attributes.Add("onclick", "")
        rbl_esNacional.Attributes.Add("onfocus", "")

        bus_impuesto.textoBocadillo = ""

        txt_descripcion.TextoBocadillo = ""

        rbl_bloquearCostear.Attributes.Add("onclick", "")
        rbl_bloquearCostear.Attributes.Add("onfocus", "")

    End Sub

    ''' <summary>
    ''' Shows the "desde" and "a" captions and the upper-bound _bus inputs for the four range
    ''' fields, which f_str_obtenerFiltro reads as &lt;= limits. It is called only in busqueda
    ''' state.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()
        lbl_garantiaDias_busDesde.Text = Resources.res_controles.desde
        lbl_garantiaDias_busA.Text = Resources.res_controles.a
        lbl_garantiaDias_busDesde.Visible = True
        lbl_garantiaDias_busA.Visible = True
        txt_garantiaDias_bus.Visible = True

        lbl_garantiaHoras_busDesde.Text = Resources.res_controles.desde
        lbl_garantiaHoras_busA.Text = Resources.res_controles.a
        lbl_garantiaHoras_busDesde.Visible = True
        lbl_garantiaHoras_busA.Visible = True
        txt_garantiaHoras_bus.Visible = True


        lbl_precioVenta_busDesde.Text = Resources.res_controles.desde
        lbl_precioVenta_busA.Text = Resources.res_controles.a
        lbl_precioVenta_busDesde.Visible = True
        lbl_precioVenta_busA.Visible = True
        txt_precioVenta_bus.Visible = True


        lbl_tiempoConsecucion_busDesde.Text = Resources.res_controles.desde
        lbl_tiempoConsecucion_busA.Text = Resources.res_controles.a
        lbl_tiempoConsecucion_busDesde.Visible = True
        lbl_tiempoConsecucion_busA.Visible = True
        txt_tiempoConsecucion_bus.Visible = True

    End Sub

    ''' <summary>
    ''' Hides the same range captions and upper-bound inputs for the display and edit states. Their
    ''' text is left in place.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        lbl_garantiaDias_busDesde.Visible = False
        lbl_garantiaDias_busA.Visible = False
        txt_garantiaDias_bus.Visible = False

        lbl_garantiaHoras_busDesde.Visible = False
        lbl_garantiaHoras_busA.Visible = False
        txt_garantiaHoras_bus.Visible = False

        lbl_precioVenta_busDesde.Visible = False
        lbl_precioVenta_busA.Visible = False
        txt_precioVenta_bus.Visible = False

        lbl_tiempoConsecucion_busDesde.Visible = False
        lbl_tiempoConsecucion_busA.Visible = False
        txt_tiempoConsecucion_bus.Visible = False


    End Sub


    ''' <summary>
    ''' Among the lookups, only marca is made mandatory. It joins validation group "form" and is
    ''' rebound after the flag is set.
    ''' </summary>
    Private Sub s_controlesEdicion()
        DirectCast(bus_marca, samm_controles.busquedaAvanzada).a_str_grupoValidacion = "form"
        bus_marca.a_bln_obligatorio = True
        bus_marca.s_enlazar()
    End Sub


    ''' <summary>
    ''' Reverses only the mandatory flag. The validation group "form" set by s_controlesEdicion
    ''' stays on the marca lookup.
    ''' </summary>
    Private Sub s_quitarPropiedadesEdicion()
        bus_marca.a_bln_obligatorio = False
    End Sub
End Class
