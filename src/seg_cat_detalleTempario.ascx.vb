' Drives a data-entry form for a single tempario detail record, used for creating, duplicating and
' editing records and for building search filters. On the first request the labels, numeric-input
' rules and validation header are loaded from resources. s_enlazar then fills the form from a
' stored record and picks the form state. s_cambiarEstadoControles restyles the inputs and shows
' or hides the range-end boxes for that state. The save button either persists the record and asks
' the grid and the master page's bar to refresh, or, in search state, sends a filter built from
' the same inputs. The methods share the selected id, the record uid, the editable flag and the
' form state held on the base class.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports samm_web
Imports capadatos.samm_datos
Imports samm_logica
Imports samm_controles

''' <summary>
''' Form state, selected id, uid, the create/edit permissions and the grid-refresh event come from
''' formularioASCX. This class only maps its own fields onto them.
''' </summary>
Public Class controles_seg_cat_detalleTempario
    Inherits formularioASCX

    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents lbl_detalleTempario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_detalleTempario As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_detalleTempario As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_detalleTempario_codigo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_detalleTempario_codigo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_id_catalogo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_catalogo As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_id_catalogo_tempario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_catalogo_tempario As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_id_pruebaCheckList As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_pruebaCheckList As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_id_Sistema As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_Sistema As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_id_detalleTempario_padre As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_detalleTempario_padre As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_cantidadEstandar As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_cantidadEstandar_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_cantidadEstandar_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_cantidadEstandar As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' In search state the boxes ending in _bus hold the upper bound of a range. The main box of
    ''' the same field holds the lower bound.
    ''' </summary>
    Protected WithEvents txt_cantidadEstandar_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_cantidadEstandar As Global.System.Web.UI.WebControls.RequiredFieldValidator
    ''' <summary>
    ''' The filtered-textbox extenders on the main boxes get their allowed extra character set at
    ''' initialisation. The ones on the _bus boxes are never touched by this code.
    ''' </summary>
    Protected WithEvents ftb_cantidadEstandar As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_cantidadEstandar_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_orden As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_orden_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_orden_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_orden As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txt_orden_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_orden As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ftb_orden As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_orden_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_cantidadTropicalizada As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_cantidadTropicalizada_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_cantidadTropicalizada_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_cantidadTropicalizada As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txt_cantidadTropicalizada_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_cantidadTropicalizada As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ftb_cantidadTropicalizada As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_cantidadTropicalizada_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents imbGuardar As Global.controles.BotonImagen
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo

    ''' <summary>
    ''' Set by s_enlazar for each loaded record. When False, the lookups show the record's auxiliary
    ''' texts instead of a selected value, and the form is forced into visualizacion.
    ''' </summary>
    Dim m_bol_registroEditable As Boolean

    Protected ReadOnly Property [Profile]() As Global.System.Web.Profile.DefaultProfile
        Get
            ' CType throws InvalidCastException if the context profile is not a DefaultProfile.
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property [ApplicationInstance]() As Global.System.Web.HttpApplication
        Get
            Return CType(Me.Context.ApplicationInstance, Global.System.Web.HttpApplication)
        End Get
    End Property

#Region "Formulario"
    'PROTEGIDO____________________________________________________________________________________
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs only on the first request. Label texts and control attributes set here are carried
        ' across postbacks in view state, so re-running them on postback is not needed.
        If Not IsPostBack Then
            s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' Only the nuevo and duplicar states save. In visualizacion, and in any other state, the
        ' click does nothing.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo _
            Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

            ' s_guardarFormulario throws when the data layer returns an error message. In that
            ' case the grid notification and the bar refresh below are skipped.
            s_guardarFormulario()
            Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            ' The master page must hold an UpdatePanel with this ID. If FindControl returns
            ' Nothing, the Update call throws a NullReferenceException.
            DirectCast(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()

        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' In search state nothing is saved. The filter text is passed as the command argument
            ' so the grid handler can apply it.
            Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))


        End If
    End Sub

    ''' <summary>
    ''' This handler raises only when the check box posts back. It switches the per-field help
    ''' balloons on or off.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub


    'PÚBLICO______________________________________________________________________________________
    Public Sub s_inicializarControles()
        Me.lbl_detalleTempario.Text = Resources.res_metadata.cat_detalletempario_detalletempario
        Me.lbl_detalleTempario_codigo.Text = Resources.res_metadata.cat_detalletempario_detalletempario_codigo

        Me.lbl_id_catalogo.Text = Resources.res_metadata.cat_detalletempario_id_catalogo
        Me.lbl_id_catalogo_tempario.Text = Resources.res_metadata.cat_detalletempario_id_catalogo_tempario
        Me.lbl_id_pruebaCheckList.Text = Resources.res_metadata.cat_detalletempario_id_pruebachecklist
        Me.lbl_id_Sistema.Text = Resources.res_metadata.cat_detalletempario_id_sistema
        Me.lbl_id_detalleTempario_padre.Text = Resources.res_metadata.cat_detalletempario_id_detalletempario_padre
        Me.lbl_cantidadEstandar.Text = Resources.res_metadata.cat_detalletempario_cantidadestandar
        ' The current culture's currency decimal separator becomes the extra character the
        ' extender lets through. For example, in a culture whose separator is ",", ValidChars is
        ' "," and the box also gets the pulsaNumero key handler.
        Me.ftb_cantidadEstandar.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        If Me.ftb_cantidadEstandar.ValidChars = "," Then
            txt_cantidadEstandar.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
        Me.lbl_orden.Text = Resources.res_metadata.cat_detalletempario_orden
        Me.lbl_cantidadTropicalizada.Text = Resources.res_metadata.cat_detalletempario_cantidadtropicalizada
        Me.ftb_cantidadTropicalizada.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        If Me.ftb_cantidadTropicalizada.ValidChars = "," Then
            txt_cantidadTropicalizada.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
        Me.vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

    End Sub

    ''' <summary>
    ''' The base implementation runs first. The three independent checks below then apply
    ''' state-specific styling. States other than these three get only the base behaviour.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            ' A record being viewed or edited needs no range ends, so the _bus boxes and their
            ' labels are hidden.
            s_ocultarControlesBusqueda()

            ' Each state uses its own set of CSS classes: a "_blo" suffix in visualizacion, a
            ' "_bus" suffix in busqueda, and the plain class in nuevo/duplicar.
            txt_detalleTempario.CssClass = "txt_formulario_blo"
            txt_detalleTempario_codigo.CssClass = "txt_formulario_blo"

            bus_catalogo.CssClass = "_blo"
            bus_catalogo_tempario.CssClass = "_blo"
            bus_pruebaCheckList.CssClass = "_blo"
            bus_Sistema.CssClass = "_blo"
            bus_detalleTempario_padre.CssClass = "_blo"

            txt_cantidadEstandar.CssClass = "txt_numero_blo"
            txt_orden.CssClass = "txt_entero_blo"
            txt_cantidadTropicalizada.CssClass = "txt_numero_blo"

        End If

        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Clearing comes first because f_str_obtenerFiltro reads these same boxes. Values left
            ' over from a viewed record would otherwise become filter conditions.
            s_limpiarControles()
            s_mostrarControlesBusqueda()

            txt_detalleTempario.CssClass = "txt_formulario_bus"
            txt_detalleTempario_codigo.CssClass = "txt_formulario_bus"

            bus_catalogo.CssClass = "_bus"
            bus_catalogo_tempario.CssClass = "_bus"
            bus_pruebaCheckList.CssClass = "_bus"
            bus_Sistema.CssClass = "_bus"
            bus_detalleTempario_padre.CssClass = "_bus"

            txt_cantidadEstandar.CssClass = "txt_numero_bus"
            txt_orden.CssClass = "txt_entero_bus"
            txt_cantidadTropicalizada.CssClass = "txt_numero_bus"

        End If

        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo _
            Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

            s_ocultarControlesBusqueda()

            txt_detalleTempario.CssClass = "txt_formulario"
            txt_detalleTempario_codigo.CssClass = "txt_formulario"

            bus_catalogo.CssClass = ""
            bus_catalogo_tempario.CssClass = ""
            bus_pruebaCheckList.CssClass = ""
            bus_Sistema.CssClass = ""
            bus_detalleTempario_padre.CssClass = ""

            txt_cantidadEstandar.CssClass = "txt_numero"
            txt_orden.CssClass = "txt_entero"
            txt_cantidadTropicalizada.CssClass = "txt_numero"

        End If
    End Sub

    ''' <summary>
    ''' Resets the main text boxes and the five lookups. A cleared lookup is expected to report -1,
    ''' the "no selection" value tested in saving and filtering.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()
        txt_detalleTempario.Text = ""
        txt_detalleTempario_codigo.Text = ""

        bus_catalogo.s_limpiar()
        bus_catalogo_tempario.s_limpiar()
        bus_pruebaCheckList.s_limpiar()
        bus_Sistema.s_limpiar()
        bus_detalleTempario_padre.s_limpiar()

        txt_cantidadEstandar.Text = ""
        txt_orden.Text = ""
        txt_cantidadTropicalizada.Text = ""


    End Sub

    Public Overrides Sub Focus()
        MyBase.Focus()
        ' Focus goes to the description box, identified by its client-side ID.
        SetFocus(txt_detalleTempario.ClientID)
    End Sub


    ''' <summary>
    ''' Loads the record with the given id into the form and chooses the resulting state. An id of
    ''' zero or less changes nothing, so the form keeps its contents and state.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        Dim cat_detalleTempario As capadatos.samm_datos.cat_detalleTempario

        If p_int_idRegistro > 0 Then
            ' The record is loaded by id on behalf of the current user. Its uid is then kept for
            ' the editability check.
            cat_detalleTempario = New capadatos.samm_datos.cat_detalleTempario(p_int_idRegistro, samm_web.web.f_int_usuarioActual)
            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = cat_detalleTempario.f_str_getUid

            ' Editability is decided per record uid and table name by Aplicacion, not by the
            ' user's permissions alone.
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "cat_detalleTempario")

            'Cargamos los textos para las busquedas avanzadas
            If Not m_bol_registroEditable Then
                ' Auxiliary descriptive texts are loaded only for read-only records, because only
                ' in that case do the lookups display text instead of a selected id.
                cat_detalleTempario.f_str_enlazarAuxiliares()
            End If


            txt_detalleTempario.Text = cat_detalleTempario.a_str_detalleTempario
            txt_detalleTempario_codigo.Text = cat_detalleTempario.a_str_detalleTempario_codigo

            ' An editable record puts its id into the lookup and blanks the lookup text. A
            ' read-only record only sets the text, leaving ValorSeleccionado as it was.
            If m_bol_registroEditable Then
                bus_catalogo.ValorSeleccionado = cat_detalleTempario.a_int_id_catalogo
                bus_catalogo.a_str_texto = ""
            Else
                bus_catalogo.a_str_texto = cat_detalleTempario.a_str_catalogo_aux
            End If

            If m_bol_registroEditable Then
                bus_catalogo_tempario.ValorSeleccionado = cat_detalleTempario.a_int_id_catalogo_tempario
                bus_catalogo_tempario.a_str_texto = ""
            Else
                bus_catalogo_tempario.a_str_texto = cat_detalleTempario.a_str_catalogo_tempario_aux
            End If

            If m_bol_registroEditable Then
                bus_pruebaCheckList.ValorSeleccionado = cat_detalleTempario.a_int_id_pruebaCheckList
                bus_pruebaCheckList.a_str_texto = ""
            Else
                bus_pruebaCheckList.a_str_texto = cat_detalleTempario.a_str_pruebaCheckList_aux
            End If

            If m_bol_registroEditable Then
                bus_Sistema.ValorSeleccionado = cat_detalleTempario.a_int_id_Sistema
                bus_Sistema.a_str_texto = ""
            Else
                bus_Sistema.a_str_texto = cat_detalleTempario.a_str_Sistema_aux
            End If

            If m_bol_registroEditable Then
                bus_detalleTempario_padre.ValorSeleccionado = cat_detalleTempario.a_int_id_detalleTempario_padre
                bus_detalleTempario_padre.a_str_texto = ""
            Else
                bus_detalleTempario_padre.a_str_texto = cat_detalleTempario.a_str_detalleTempario_padre_aux
            End If
            ' "{0:F}" writes two decimals in the current culture. For example, 2.5 becomes "2.50",
            ' or "2,50" where the separator is a comma, which CDbl in s_guardarFormulario reads
            ' back in the same culture.
            txt_cantidadEstandar.Text = _
                String.Format("{0:F}", cat_detalleTempario.a_dbl_cantidadEstandar)
            txt_orden.Text = CStr(cat_detalleTempario.a_int_orden)
            txt_cantidadTropicalizada.Text = _
                String.Format("{0:F}", cat_detalleTempario.a_dbl_cantidadTropicalizada)


            ' The selected id was just set from a positive argument, so the outcome here depends
            ' on a_bln_puedeEditar. True gives nuevo, which is also the state used for editing an
            ' existing record. False gives visualizacion.
            If m_bol_registroEditable Then
                If a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If


        End If
    End Sub

    ''' <summary>
    ''' Builds a data object from the inputs and inserts or updates it depending on the selected id.
    ''' Any error message from the data layer is raised as an exception.
    ''' </summary>
    Public Sub s_guardarFormulario()
        ' An id of 0 creates a fresh object for insertion. Any other id loads the existing record,
        ' so fields not overwritten below keep their stored values.
        Dim cat_detalleTempario As New capadatos.samm_datos.cat_detalleTempario(a_int_idRegistroSeleccionado, samm_web.web.f_int_usuarioActual)
        Dim str_mensajeError As String = ""

        cat_detalleTempario.a_str_detalleTempario = txt_detalleTempario.Text
        cat_detalleTempario.a_str_detalleTempario_codigo = txt_detalleTempario_codigo.Text
        ' -1 means the lookup has no selection. The record's existing foreign key, or the new
        ' object's default, is then left unchanged.
        If bus_catalogo.ValorSeleccionado <> -1 Then
            cat_detalleTempario.a_int_id_catalogo = bus_catalogo.ValorSeleccionado
        End If

        If bus_catalogo_tempario.ValorSeleccionado <> -1 Then
            cat_detalleTempario.a_int_id_catalogo_tempario = bus_catalogo_tempario.ValorSeleccionado
        End If

        If bus_pruebaCheckList.ValorSeleccionado <> -1 Then
            cat_detalleTempario.a_int_id_pruebaCheckList = bus_pruebaCheckList.ValorSeleccionado
        End If

        If bus_Sistema.ValorSeleccionado <> -1 Then
            cat_detalleTempario.a_int_id_Sistema = bus_Sistema.ValorSeleccionado
        End If

        If bus_detalleTempario_padre.ValorSeleccionado <> -1 Then
            cat_detalleTempario.a_int_id_detalleTempario_padre = bus_detalleTempario_padre.ValorSeleccionado
        End If

        ' An empty box is stored as 0. CDbl parses in the current culture, so "2,5" is 2.5 in a
        ' comma culture. Text that is not a number throws InvalidCastException.
        If txt_cantidadEstandar.Text <> "" Then
            cat_detalleTempario.a_dbl_cantidadEstandar = CDbl(txt_cantidadEstandar.Text)
        Else
            cat_detalleTempario.a_dbl_cantidadEstandar = 0
        End If

        If txt_orden.Text <> "" Then
            cat_detalleTempario.a_int_orden = CInt(txt_orden.Text)
        Else
            cat_detalleTempario.a_int_orden = 0
        End If

        If txt_cantidadTropicalizada.Text <> "" Then
            cat_detalleTempario.a_dbl_cantidadTropicalizada = CDbl(txt_cantidadTropicalizada.Text)
        Else
            cat_detalleTempario.a_dbl_cantidadTropicalizada = 0
        End If


        ' Insertion needs the licence and the current company. Updating needs only the loaded
        ' object.
        If (a_int_idRegistroSeleccionado = 0) Then
            str_mensajeError = cat_detalleTempario.f_strInsertar(samm_web.web.f_str_licencia(True), _
                    samm_web.web.f_str_empresaActual(), Nothing)

            ' Rows in the intermediate tables are copied only after an insert with no error, and
            ' only in duplicar state. They go from the source id a_int_idRegistroDuplicar to the
            ' newly assigned id, and any message is appended to the error text.
            If str_mensajeError = "" AndAlso Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                'Duplicar todos los registros de la tabla intermedia
                str_mensajeError &= Aplicacion.f_str_duplicarRegistroEnIntermedias("cat_detalleTempario", a_int_idRegistroDuplicar, cat_detalleTempario.a_int_id, _
                                                        samm_web.web.f_int_usuarioActual(), _
                                                        samm_web.web.f_str_empresaActual("cat_detalleTempario"), samm_web.web.f_str_licencia(True))
            End If

        Else
            str_mensajeError = cat_detalleTempario.f_strActualizar(Nothing)
        End If
        ' After a successful insert the object carries its new id, which differs from the 0
        ' selected before. Storing it makes the next save an update, and the control state is
        ' refreshed.
        If str_mensajeError <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar + str_mensajeError)
        ElseIf a_int_idRegistroSeleccionado <> cat_detalleTempario.a_int_id Then
            a_int_idRegistroSeleccionado = cat_detalleTempario.a_int_id
            s_cambiarEstadoControles()
        End If

    End Sub

    ''' <summary>
    ''' Returns a SQL condition built from the form inputs. It starts with "1=1" so that each
    ''' condition can be appended with " and ". For example, a description of O'Ring with orden from
    ''' 3 gives "1=1 and [detalleTempario] like '%O''Ring%' and [orden] &gt;= 3".
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim str_filtro As String

        str_filtro = "1=1"


        If txt_detalleTempario.Text <> "" Then
            ' Text fields match by substring, with single quotes doubled so the value stays inside
            ' the SQL string literal.
            str_filtro = str_filtro & " and [detalleTempario] like '%" & txt_detalleTempario.Text.Replace("'", "''") & "%'"
        End If
        If txt_detalleTempario_codigo.Text <> "" Then
            str_filtro = str_filtro & " and [detalleTempario_codigo] like '%" & txt_detalleTempario_codigo.Text.Replace("'", "''") & "%'"
        End If

        ' The selected lookup ids are appended as integers. A lookup reporting -1 adds no
        ' condition.
        If bus_catalogo.ValorSeleccionado <> -1 Then
            str_filtro = str_filtro & " and [id_catalogo] =" & bus_catalogo.ValorSeleccionado
        End If

        If bus_catalogo_tempario.ValorSeleccionado <> -1 Then
            str_filtro = str_filtro & " and [id_catalogo_tempario] =" & bus_catalogo_tempario.ValorSeleccionado
        End If

        If bus_pruebaCheckList.ValorSeleccionado <> -1 Then
            str_filtro = str_filtro & " and [id_pruebaCheckList] =" & bus_pruebaCheckList.ValorSeleccionado
        End If

        If bus_Sistema.ValorSeleccionado <> -1 Then
            str_filtro = str_filtro & " and [id_Sistema] =" & bus_Sistema.ValorSeleccionado
        End If

        If bus_detalleTempario_padre.ValorSeleccionado <> -1 Then
            str_filtro = str_filtro & " and [id_detalleTempario_padre] =" & bus_detalleTempario_padre.ValorSeleccionado
        End If
        ' The main box is the inclusive lower bound and the _bus box the inclusive upper bound.
        ' Either can be left empty to get an open-ended range.
        If txt_cantidadEstandar.Text <> "" Then
            ' The value is parsed in the current culture and written with InvariantCulture. For
            ' example, "2,5" typed under a comma culture appears in the filter as 2.5.
            str_filtro = str_filtro & " and [cantidadEstandar] >= " & CDbl(txt_cantidadEstandar.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        If txt_cantidadEstandar_bus.Text <> "" Then
            str_filtro = str_filtro & " and [cantidadEstandar] <= " & CDbl(txt_cantidadEstandar_bus.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        If txt_orden.Text <> "" Then
            ' CInt converts the text before it is appended, so only a number reaches the filter.
            ' Text that cannot be converted throws InvalidCastException.
            str_filtro = str_filtro & " and [orden] >= " & CInt(txt_orden.Text)
        End If
        If txt_orden_bus.Text <> "" Then
            str_filtro = str_filtro & " and [orden] <= " & CInt(txt_orden_bus.Text)
        End If
        If txt_cantidadTropicalizada.Text <> "" Then
            str_filtro = str_filtro & " and [cantidadTropicalizada] >= " & CDbl(txt_cantidadTropicalizada.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        If txt_cantidadTropicalizada_bus.Text <> "" Then
            str_filtro = str_filtro & " and [cantidadTropicalizada] <= " & CDbl(txt_cantidadTropicalizada_bus.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If


        ' Assigning to the function name sets the value returned to the caller.
        f_str_obtenerFiltro = str_filtro
    End Function

    'PRIVADO_______________________________________________________________________________________
    Private Sub establecerToolTipAyuda()
        ' Help balloons are shown by calling s_mostrarBocadillo with the field's help text from
        ' res_campoAyuda on click or focus. They are hidden by calling ocultar on blur or on any
        ' key press.
        txt_detalleTempario.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_detalletempario & "')"
        txt_detalleTempario.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_detalletempario & "')"
        txt_detalleTempario.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_detalleTempario.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_detalleTempario_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_detalletempario_codigo & "')"
        txt_detalleTempario_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_detalletempario_codigo & "')"
        txt_detalleTempario_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_detalleTempario_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        ' The advanced-search lookups take their help text through their textoBocadillo property
        ' instead of script attributes.
        bus_catalogo.textoBocadillo = Resources.res_campoAyuda.cat_detalletempario_id_catalogo
        bus_catalogo_tempario.textoBocadillo = Resources.res_campoAyuda.cat_detalletempario_id_catalogo_tempario
        bus_pruebaCheckList.textoBocadillo = Resources.res_campoAyuda.cat_detalletempario_id_pruebachecklist
        bus_Sistema.textoBocadillo = Resources.res_campoAyuda.cat_detalletempario_id_sistema
        bus_detalleTempario_padre.textoBocadillo = Resources.res_campoAyuda.cat_detalletempario_id_detalletempario_padre

        txt_cantidadEstandar.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_cantidadestandar & "')"
        txt_cantidadEstandar.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_cantidadestandar & "')"
        txt_cantidadEstandar.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        ' While help is on, this onkeypress replaces the pulsaNumero handler that a comma culture
        ' attached at initialisation. quitarToolTipAyuda puts pulsaNumero back.
        txt_cantidadEstandar.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_orden.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_orden & "')"
        txt_orden.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_orden & "')"
        txt_orden.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_orden.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
    
        ' Same balloon handlers as the other boxes. Here too, onkeypress replaces pulsaNumero
        ' while help is on.
        txt_cantidadTropicalizada.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_cantidadtropicalizada & "')"
        txt_cantidadTropicalizada.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.cat_detalletempario_cantidadtropicalizada & "')"
        txt_cantidadTropicalizada.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_cantidadTropicalizada.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
    
    End Sub

    ''' <summary>
    ''' Only onclick and onfocus are cleared. The onblur and onkeypress handlers set by
    ''' establecerToolTipAyuda stay in place, except that the decimal boxes get pulsaNumero back
    ''' when the separator is a comma.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        txt_detalleTempario.Attributes("onclick") = ""
        txt_detalleTempario.Attributes("onfocus") = ""

        txt_detalleTempario_codigo.Attributes("onclick") = ""
        txt_detalleTempario_codigo.Attributes("onfocus") = ""

        ' An empty textoBocadillo removes the help text from each lookup.
        bus_catalogo.textoBocadillo = ""
        bus_catalogo_tempario.textoBocadillo = ""
        bus_pruebaCheckList.textoBocadillo = ""
        bus_Sistema.textoBocadillo = ""
        bus_detalleTempario_padre.textoBocadillo = ""

        txt_cantidadEstandar.Attributes("onclick") = ""
        txt_cantidadEstandar.Attributes("onfocus") = ""
        txt_orden.Attributes("onclick") = ""
        txt_orden.Attributes("onfocus") = ""
        txt_cantidadTropicalizada.Attributes("onclick") = ""
        txt_cantidadTropicalizada.Attributes("onfocus") = ""
        If Me.ftb_cantidadEstandar.ValidChars = "," Then
            txt_cantidadEstandar.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
        If Me.ftb_cantidadTropicalizada.ValidChars = "," Then
            txt_cantidadTropicalizada.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If
    End Sub

    ''' <summary>
    ''' Sets the "from" and "to" labels from resources and makes the upper-bound boxes visible for
    ''' the three numeric fields. It is called only when entering busqueda.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()
        lbl_cantidadEstandar_busDesde.Text = Resources.res_controles.desde
        lbl_cantidadEstandar_busA.Text = Resources.res_controles.a

        lbl_cantidadEstandar_busDesde.Visible = True
        lbl_cantidadEstandar_busA.Visible = True
        txt_cantidadEstandar_bus.Visible = True

        lbl_orden_busDesde.Text = Resources.res_controles.desde
        lbl_orden_busA.Text = Resources.res_controles.a

        lbl_orden_busDesde.Visible = True
        lbl_orden_busA.Visible = True
        txt_orden_bus.Visible = True

        lbl_cantidadTropicalizada_busDesde.Text = Resources.res_controles.desde
        lbl_cantidadTropicalizada_busA.Text = Resources.res_controles.a

        lbl_cantidadTropicalizada_busDesde.Visible = True
        lbl_cantidadTropicalizada_busA.Visible = True
        txt_cantidadTropicalizada_bus.Visible = True


    End Sub

    ''' <summary>
    ''' Hides the same labels and upper-bound boxes. It is called when entering visualizacion, nuevo
    ''' or duplicar, so range ends appear only in search state.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        lbl_cantidadEstandar_busDesde.Visible = False
        lbl_cantidadEstandar_busA.Visible = False
        txt_cantidadEstandar_bus.Visible = False

        lbl_orden_busDesde.Visible = False
        lbl_orden_busA.Visible = False
        txt_orden_bus.Visible = False

        lbl_cantidadTropicalizada_busDesde.Visible = False
        lbl_cantidadTropicalizada_busA.Visible = False
        txt_cantidadTropicalizada_bus.Visible = False

    End Sub

#End Region


End Class
