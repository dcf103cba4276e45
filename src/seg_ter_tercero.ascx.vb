' Drives the add, edit, view and search form for a tercero record and its roles: client, supplier,
' transporter, manufacturer, own company and prospect. On first load the labels, NIT pattern,
' client scripts and lookups are set up; on every postback s_cambiarEstilo recomputes the
' mandatory labels and validators from the role radio lists. s_enlazar loads a record into the
' controls and chooses the form state. imbGuardar_Click then either saves through
' s_guardarFormulario or raises a grid refresh with the filter text from f_str_obtenerFiltro. The
' selected id and form state from the base class are the state that links these steps.
Imports System.Web.UI
Imports System.Web.UI.WebControls

#Region "Clases"
Imports samcore
Imports samm_logica
Imports capadatos
Imports capadatos.samm_datos
Imports samm_web
#End Region

Imports AjaxControlToolkit

Partial Public Class controles_seg_ter_tercero
    Inherits formularioASCX

#Region "Declaraciones"

    ''' <summary>
    ''' Branch service built for the current user and company as the control is created;
    ''' s_guardarFormulario uses it once, after a new record has been inserted, to create that
    ''' record's first branch.
    ''' </summary>
    Private t_obj_sucursal As Isucursal = Fabricasucursal.obtenerSucursal(web.f_int_usuarioActual, web.f_str_empresaActual)
    ''' <summary>
    ''' Set by s_enlazar. True means the lookups receive ids to select; False means they only
    ''' receive display text from the record's auxiliary fields, and the form drops to
    ''' visualizacion.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

#End Region

#Region "Eventos"
    ''' <summary>
    ''' The first request does the one-time setup. Postbacks only restyle, so the mandatory fields
    ''' follow whatever role selections were posted back.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            s_inicializarControles()
        Else
            s_cambiarEstilo()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        ' The same button saves in nuevo or duplicar state and searches in busqueda state; in any
        ' other state a click does nothing.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' s_guardarFormulario reports a NIT conflict by filling lbl_mensaje and returning, and
            ' it throws on any other error. An empty label therefore means the save reached its
            ' end, and only then are the grid and the master bar refreshed.
            If Me.lbl_mensaje.Text = "" Then
                OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
                ' Forces a refresh of the UpdatePanel named upp_barra on the master page so the
                ' bar reflects the saved record after a partial postback.
                CType(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
            End If
        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            ' Search mode sends the SQL condition built from the filled fields as the command
            ' argument, and the handler of the grid event applies it.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        ' Turns the per-field help bubbles on or off for every field at once, following the
        ' checkbox state.
        If (Me.chb_ayudaCampo.Checked) Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' rbl_esProspecto gets AutoPostBack in s_inicializarControles, so choosing a value posts back
    ''' immediately and lands here.
    ''' </summary>
    Protected Sub rbl_esProspecto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbl_esProspecto.SelectedIndexChanged

        s_seleccionarProspecto()
    End Sub

    ''' <summary>
    ''' Decides whether the row for creating a quotation or follow-up is shown. Choosing prospect
    ''' "1" forces the four other role lists to "0" and shows the row. The checks that follow hide
    ''' it again for a saved record or in search. Example: a new form with id 0, state nuevo and
    ''' prospect "1" shows the row; the same choice with id 15 hides it. This matches
    ''' s_guardarFormulario, which creates the document only for new records.
    ''' </summary>
    Public Sub s_seleccionarProspecto()

        ' With no selection, for example right after s_limpiarControles, the block is skipped and
        ' only the hide checks below run.
        If rbl_esProspecto.SelectedValue IsNot Nothing AndAlso rbl_esProspecto.SelectedValue <> "" Then

            ' The list values are "0" and "1", and CDbl turns them into numbers for the
            ' comparison.
            If CDbl(rbl_esProspecto.SelectedValue) = 1 Then
                'asigna no a los demas campos
                rbl_esCliente.SelectedValue = 0
                ' Setting a role to "0" here also makes s_cambiarEstilo treat the record as a pure
                ' prospect on the next postback.
                rbl_esFabricante.SelectedValue = 0
                rbl_esProveedor.SelectedValue = 0
                rbl_esTransportador.SelectedValue = 0

                'asig estilos para localizacion
                lbl_contacto.CssClass = "lblobligatorio"
                'permite crear el prospecto desde aquí
                tr_crearDocumento.Attributes("style") = "display:"
            Else
                ' Any value other than "1" hides the row.
                tr_crearDocumento.Attributes("style") = "display:none"
            End If
        End If
        ' A record that already has an id never offers document creation.
        If a_int_idRegistroSeleccionado > 0 Then
            tr_crearDocumento.Attributes("style") = "display:none"
        End If
        ' Search mode has no save, so the row would have no effect there.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            tr_crearDocumento.Attributes("style") = "display:none"
        End If

    End Sub

    ''' <summary>
    ''' Runs once per page, on the first request. It fills the labels from the resource files and
    ''' reads the NIT pattern from the general config. It wires the client-side role script, binds
    ''' the sector and price-list lookups, and sets the filter for the quotation subtype lookup.
    ''' </summary>
    Public Sub s_inicializarControles()

        lbl_tercero.Text = Resources.res_metadata.ter_tercero_tercero
        lbl_tercero_codigo.Text = Resources.res_metadata.ter_tercero_tercero_codigo
        lbl_id_zona.Text = Resources.res_metadata.ter_tercero_id_zona
        ' This label and a few others are read by resource file and key name through
        ' web.f_str_textoDesdeArchivoRecurso instead of a typed resource property.
        lbl_id_sector.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "ter_tercero_id_sector")
        lbl_id_estadoTercero.Text = Resources.res_metadata.ter_tercero_id_estadotercero
        lbl_id_naturalezaTercero.Text = Resources.res_metadata.ter_tercero_id_naturalezatercero

        lbl_tercero_nit.Text = Resources.res_metadata.ter_tercero_tercero_nit
        lbl_direccion.Text = Resources.res_metadata.ter_tercero_direccion
        lbl_contacto.Text = Resources.res_metadata.ter_tercero_contacto
        lbl_telefono.Text = Resources.res_metadata.ter_tercero_telefono
        lbl_fax.Text = Resources.res_metadata.ter_tercero_fax
        lbl_email.Text = Resources.res_metadata.ter_tercero_email
        lbl_website.Text = Resources.res_metadata.ter_tercero_website
        lbl_representante.Text = Resources.res_metadata.ter_tercero_representante
        lbl_notas.Text = Resources.res_metadata.ter_tercero_notas
        lbl_tercero_nombreCorto.Text = Resources.res_metadata.ter_tercero_tercero_nombrecorto
        lbl_esCliente.Text = Resources.res_metadata.ter_tercero_escliente
        lbl_esProveedor.Text = Resources.res_metadata.ter_tercero_esproveedor
        lbl_esTransportador.Text = Resources.res_metadata.ter_tercero_estransportador
        lbl_esFabricante.Text = Resources.res_metadata.ter_tercero_esfabricante
        lbl_esEmpresaPropia.Text = Resources.res_metadata.ter_tercero_esempresapropia
        lbl_clasificacion.Text = Resources.res_metadata.ter_tercero_clasificacion

        ' Header of the validation summary that lists the mandatory fields left empty.
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios

        'expresiones regulares de los config
        '*EXPRESION REGULAR DEL NIT
        Dim v_str_expresion As String = Aplicacion.f_str_parametroGeneral(enu_config.conValidacionNit.ToString(), "general", web.f_str_empresaActual("gen_config"))

        'esProspecto
        lbl_esProspecto.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "ter_tercero_esProspecto")

        ' Every role list gets the same onChange call from s_funcionJavascriptRBL. Changing any
        ' role in the browser therefore reruns the client logic that marks fields as mandatory,
        ' without a postback.
        rbl_esCliente.Attributes("onChange") = s_funcionJavascriptRBL()
        rbl_esProveedor.Attributes("onChange") = s_funcionJavascriptRBL()
        rbl_esTransportador.Attributes("onChange") = s_funcionJavascriptRBL()
        rbl_esFabricante.Attributes("onChange") = s_funcionJavascriptRBL()
        rbl_esFabricante.Attributes("onChange") = s_funcionJavascriptRBL()
        rbl_esProspecto.Attributes("onChange") = s_funcionJavascriptRBL()


        ' An empty config value means no NIT pattern, so the regex validator is disabled.
        ' s_cambiarEstilo later turns it back on only when ValidationExpression is non-empty,
        ' which keeps it disabled in that case.
        If v_str_expresion <> "" Then
            rev_nit.ValidationExpression = v_str_expresion
            rev_nit.ErrorMessage = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "nitInvalido")
        Else
            rev_nit.Enabled = False
        End If

        ' The payment-method label reuses the metadata key of the purchase-order payment field.
        lbl_formaPago.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_ordencompra_id_formapago")
        lbl_crearCotizacion.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_ter", "seguimiento")
        ' The subtype lookup is limited to subtypes that doc_flujoDocumento lists as destinations
        ' of origin subtype 0 and origin state 0, inside document type 4. The 4 is concatenated
        ' into the clause.
        bus_subtipoCotizacion.a_str_filtros = "id in (select id_subtipoDocumento_destino from doc_flujoDocumento where id_subtipoDocumento_origen=0 and id_estadoTipoDocumento_origen=0) and id_tipoDocumento=" & 4

        ' activar el auto postback para tercer o prospecto 
        rbl_esProspecto.AutoPostBack = True

        ' Binds the sector lookup so it has items. s_limpiarControles binds it again after
        ' clearing its value.
        bus_sector.s_enlazar()

        ' The document-creation row starts hidden, and only s_seleccionarProspecto can show it.
        tr_crearDocumento.Attributes("style") = "display:none"

        lbl_listaprecios.Text = Resources.res_metadata.ter_tercero_id_listaprecio
        bus_listaprecios.s_enlazar()

        '//campos que son exclusivos del tipo de tercero
        '//1) para los proveedores manejamos la fecha de entrega programada y la forma pago
        lbl_fechaEntrega.Text = web.f_str_textoDesdeArchivoRecurso("res_metadata", "fechaEntrega")
        ' The numeric keypress filter is attached to the delivery field only when ftb_subtotal's
        ' ValidChars is exactly a single comma.
        If ftb_subtotal.ValidChars = "," Then
            txt_fechaEntrega.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
        End If

    End Sub

    ''' <summary>
    ''' Runs the base logic first, then restyles by form state: "_blo" classes for visualizacion,
    ''' "_bus" for busqueda and plain classes for nuevo or duplicar. The delivery and payment fields
    ''' show in view and search, but in nuevo or duplicar only when supplier is "1".
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()

        ' Read-only view. The supplier-only fields stay visible so their saved values can be seen.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            s_ocultarControlesBusqueda()
            txt_tercero.CssClass = "txt_formulario_blo"
            txt_tercero_codigo.CssClass = "txt_formulario_blo"
            bus_zona.CssClass = "_blo"
            bus_sector.CssClass = "_blo"
            bus_estadoTercero.CssClass = "_blo"
            bus_formaPago.CssClass = "_blo"
            bus_naturalezaTercero.CssClass = "_blo"
            txt_tercero_nit.CssClass = "txt_numero_blo"
            txt_fechaEntrega.CssClass = "txt_entero_blo"
            txt_direccion.CssClass = "txt_formulario_blo"
            txt_contacto.CssClass = "txt_formulario_blo"
            txt_telefono.CssClass = "txt_formulario_blo"
            txt_fax.CssClass = "txt_formulario_blo"
            txt_email.CssClass = "txt_formulario_blo"
            txt_website.CssClass = "txt_formulario_blo"
            txt_representante.CssClass = "txt_formulario_blo"
            txt_notas.CssClass = "txt_formulario_blo"
            txt_tercero_nombreCorto.CssClass = "txt_formulario_blo"
            rbl_esCliente.CssClass = "rbl_blo"
            rbl_esProveedor.CssClass = "rbl_blo"
            rbl_esTransportador.CssClass = "rbl_blo"
            rbl_esFabricante.CssClass = "rbl_blo"
            rbl_esEmpresaPropia.CssClass = "rbl_blo"
            txt_clasificacion.CssClass = "txt_formulario_blo"
            rbl_esProspecto.CssClass = "rbl_blo"
            bus_listaprecios.CssClass = "_blo"
            lbl_fechaEntrega.Visible = True
            txt_fechaEntrega.Visible = True
            lbl_formaPago.Visible = True
            bus_formaPago.Visible = True
        End If

        ' Search first clears every field so the filter starts empty. It shows the delivery and
        ' payment fields because f_str_obtenerFiltro can filter on them.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            txt_tercero.CssClass = "txt_formulario_bus"
            txt_tercero_codigo.CssClass = "txt_formulario_bus"
            bus_zona.CssClass = "_bus"
            bus_sector.CssClass = "_bus"
            bus_estadoTercero.CssClass = "_bus"
            bus_formaPago.CssClass = "_bus"
            bus_naturalezaTercero.CssClass = "_bus"
            txt_fechaEntrega.CssClass = "txt_entero_bus"
            txt_tercero_nit.CssClass = "txt_formulario_bus"
            txt_direccion.CssClass = "txt_formulario_bus"
            txt_contacto.CssClass = "txt_formulario_bus"
            txt_telefono.CssClass = "txt_formulario_bus"
            txt_fax.CssClass = "txt_formulario_bus"
            txt_email.CssClass = "txt_formulario_bus"
            txt_website.CssClass = "txt_formulario_bus"
            txt_representante.CssClass = "txt_formulario_bus"
            txt_notas.CssClass = "txt_formulario_bus"
            txt_tercero_nombreCorto.CssClass = "txt_formulario_bus"
            rbl_esCliente.CssClass = "rbl_bus"
            rbl_esProveedor.CssClass = "rbl_bus"
            rbl_esTransportador.CssClass = "rbl_bus"
            rbl_esFabricante.CssClass = "rbl_bus"
            rbl_esEmpresaPropia.CssClass = "rbl_bus"
            txt_clasificacion.CssClass = "txt_formulario_bus"
            rbl_esProspecto.CssClass = "rbl_bus"
            bus_listaprecios.CssClass = "_bus"
            lbl_fechaEntrega.Visible = True
            txt_fechaEntrega.Visible = True
            lbl_formaPago.Visible = True
            bus_formaPago.Visible = True

        End If

        ' New or duplicate hides the supplier-only fields first and shows them again only when
        ' supplier "1" is already selected.
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_ocultarControlesBusqueda()
            lbl_fechaEntrega.Visible = False
            txt_fechaEntrega.Visible = False
            lbl_formaPago.Visible = False
            bus_formaPago.Visible = False
            'si se va a crear de una vez un proveedor
            If Not rbl_esProveedor.SelectedValue = Nothing AndAlso Not rbl_esProveedor.SelectedValue = "" Then
                If CDbl(rbl_esProveedor.SelectedValue) = 1 Then
                    lbl_fechaEntrega.Visible = True
                    txt_fechaEntrega.Visible = True
                    lbl_formaPago.Visible = True
                    bus_formaPago.Visible = True
                Else
                    lbl_fechaEntrega.Visible = False
                    txt_fechaEntrega.Visible = False
                    lbl_formaPago.Visible = False
                    bus_formaPago.Visible = False
                End If
            End If

            ' Plain classes mark the inputs as editable.
            txt_tercero.CssClass = "txt_formulario"
            txt_tercero_codigo.CssClass = "txt_formulario"
            bus_zona.CssClass = ""
            bus_sector.CssClass = ""
            bus_estadoTercero.CssClass = ""
            bus_formaPago.CssClass = ""
            bus_naturalezaTercero.CssClass = ""
            txt_fechaEntrega.CssClass = "txt_entero"
            txt_tercero_nit.CssClass = "txt_formulario"
            txt_direccion.CssClass = "txt_formulario"
            txt_contacto.CssClass = "txt_formulario"
            txt_telefono.CssClass = "txt_formulario"
            txt_fax.CssClass = "txt_formulario"
            txt_email.CssClass = "txt_formulario"
            txt_website.CssClass = "txt_formulario"
            txt_representante.CssClass = "txt_formulario"
            txt_notas.CssClass = "txt_formulario"
            txt_tercero_nombreCorto.CssClass = "txt_formulario"
            rbl_esCliente.CssClass = "rbl"
            rbl_esProveedor.CssClass = "rbl"
            rbl_esTransportador.CssClass = "rbl"
            rbl_esFabricante.CssClass = "rbl"
            rbl_esEmpresaPropia.CssClass = "rbl"
            txt_clasificacion.CssClass = "txt_formulario"
            rbl_esProspecto.CssClass = "rbl"
            bus_listaprecios.CssClass = ""
        End If
    End Sub

    ''' <summary>
    ''' Resets every input to empty. Setting a radio list's SelectedValue to Nothing clears its
    ''' selection, which later reads as "" in s_cambiarEstilo and in the filter.
    ''' </summary>
    Public Overrides Sub s_limpiarControles()

        txt_tercero.Text = ""
        txt_tercero_codigo.Text = ""
        bus_zona.s_limpiar()
        bus_estadoTercero.s_limpiar()
        bus_naturalezaTercero.s_limpiar()
        bus_formaPago.s_limpiar()
        txt_tercero_nit.Text = ""
        txt_direccion.Text = ""
        txt_contacto.Text = ""
        txt_telefono.Text = ""
        txt_fax.Text = ""
        txt_email.Text = ""
        txt_website.Text = ""
        txt_representante.Text = ""
        txt_fechaEntrega.Text = ""
        ' The notes control exposes its content through Texto, not Text, here and in the save and
        ' filter code.
        txt_notas.Texto = ""
        txt_tercero_nombreCorto.Text = ""
        ' The sector value is cleared and the lookup rebound so its list reflects the empty
        ' choice.
        bus_sector.ValorSeleccionado = ""
        bus_sector.s_enlazar()
        ' The price-list selection is cleared without rebinding the lookup.
        bus_listaprecios.ValorSeleccionado = ""
        rbl_esCliente.SelectedValue = Nothing
        rbl_esProveedor.SelectedValue = Nothing
        rbl_esTransportador.SelectedValue = Nothing
        rbl_esFabricante.SelectedValue = Nothing
        rbl_esEmpresaPropia.SelectedValue = Nothing
        rbl_esProspecto.SelectedValue = Nothing
        txt_clasificacion.Text = ""

    End Sub

    ''' <summary>
    ''' Besides the base focus, asks the page to put browser focus on the name box.
    ''' </summary>
    Public Overrides Sub Focus()
        MyBase.Focus()
        SetFocus(txt_tercero.ClientID)
    End Sub

    ''' <summary>
    ''' Loads the record with the given id into the controls. For an id of 0 or less nothing is
    ''' loaded, but s_cambiarEstilo still runs, so styling matches whatever the radio lists already
    ''' hold.
    ''' </summary>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)

        If p_int_idRegistro > 0 Then
            Dim ter_tercero As New ter_tercero(p_int_idRegistro, web.f_int_usuarioActual())

            a_int_idRegistroSeleccionado = p_int_idRegistro
            a_str_uid = ter_tercero.f_str_getUid
            ' The editable flag for this uid and table decides which of the two fill modes below
            ' is used.
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "ter_tercero")
            '' No enlazar los auxiliares si se puede editar el registro
            If Not m_bol_registroEditable Then
                ter_tercero.f_str_enlazarAuxiliares()
            End If

            txt_tercero.Text = ter_tercero.a_str_tercero
            txt_tercero_codigo.Text = ter_tercero.a_str_tercero_codigo

            ' Editable: select the id and clear the text so the lookup shows its own item.
            ' Read-only: show only the stored text.
            If m_bol_registroEditable Then
                bus_zona.ValorSeleccionado = ter_tercero.a_int_id_zona
                bus_zona.a_str_texto = ""
            Else
                bus_zona.a_str_texto = ter_tercero.a_str_zona_aux
            End If

            If m_bol_registroEditable Then
                bus_formaPago.ValorSeleccionado = ter_tercero.a_int_id_formaPago
                bus_formaPago.a_str_texto = ""
            Else
                bus_formaPago.a_str_texto = ter_tercero.a_str_formaPago_aux
            End If

            ' The sector lookup takes a comma list of the record's active sector ids. Example:
            ' active rows for sectors 3 and 7 give "3,7".
            bus_sector.ValorSeleccionado = Miscelanea.f_str_campoToComas(ter_tercero_sector.f_dttter_tercero_sectores("active=1 and id_tercero=" & CStr(ter_tercero.a_int_id), "", "id_sector", web.f_str_empresaActual("ter_tercero")), "id_sector", ",")
            If m_bol_registroEditable Then
                bus_estadoTercero.ValorSeleccionado = ter_tercero.a_int_id_estadoTercero
                bus_estadoTercero.a_str_texto = ""
            Else
                bus_estadoTercero.a_str_texto = ter_tercero.a_str_estadoTercero_aux
            End If

            If m_bol_registroEditable Then
                bus_naturalezaTercero.ValorSeleccionado = ter_tercero.a_int_id_naturalezaTercero
                bus_naturalezaTercero.a_str_texto = ""
            Else
                bus_naturalezaTercero.a_str_texto = ter_tercero.a_str_naturalezaTercero_aux
            End If

            If m_bol_registroEditable Then
                bus_formaPago.ValorSeleccionado = ter_tercero.a_int_id_formaPago
                bus_formaPago.a_str_texto = ""
            Else
                bus_formaPago.a_str_texto = ter_tercero.a_str_formaPago_aux
            End If

            txt_tercero_nit.Text = ter_tercero.a_str_tercero_nit
            ' The integer delivery time is shown as text. s_guardarFormulario stores 0 for an
            ' empty box, so such a record comes back showing "0".
            txt_fechaEntrega.Text = ter_tercero.a_int_tiempoEntrega
            txt_direccion.Text = ter_tercero.a_str_direccion
            txt_contacto.Text = ter_tercero.a_str_contacto
            txt_telefono.Text = ter_tercero.a_str_telefono
            txt_fax.Text = ter_tercero.a_str_fax
            txt_email.Text = ter_tercero.a_str_email
            txt_website.Text = ter_tercero.a_str_website
            txt_representante.Text = ter_tercero.a_str_representante
            txt_notas.Texto = ter_tercero.a_str_notas
            txt_tercero_nombreCorto.Text = ter_tercero.a_str_tercero_nombreCorto
            ' Each stored Boolean becomes "1" or "0" in its radio list. These are the values that
            ' s_guardarFormulario, s_cambiarEstilo and the filter read back.
            If ter_tercero.a_bol_esCliente Then
                rbl_esCliente.SelectedValue = "1"
            Else
                rbl_esCliente.SelectedValue = "0"
            End If

            ' The delivery and payment fields follow the supplier flag of the loaded record.
            If ter_tercero.a_bol_esProveedor Then
                rbl_esProveedor.SelectedValue = "1"
                'para los proveedores manejamos la fecha programda de entrega y la forma pago
                'mostramos los campos exclusivos de proveedor
                lbl_fechaEntrega.Visible = True
                txt_fechaEntrega.Visible = True
                lbl_formaPago.Visible = True
                bus_formaPago.Visible = True
            Else
                rbl_esProveedor.SelectedValue = "0"
                lbl_fechaEntrega.Visible = False
                txt_fechaEntrega.Visible = False
                lbl_formaPago.Visible = False
                bus_formaPago.Visible = False
            End If

            If ter_tercero.a_bol_esTransportador Then
                rbl_esTransportador.SelectedValue = "1"
            Else
                rbl_esTransportador.SelectedValue = "0"
            End If

            If ter_tercero.a_bol_esFabricante Then
                rbl_esFabricante.SelectedValue = "1"
            Else
                rbl_esFabricante.SelectedValue = "0"
            End If


            If ter_tercero.a_bol_esEmpresaPropia Then
                rbl_esEmpresaPropia.SelectedValue = "1"
            Else
                rbl_esEmpresaPropia.SelectedValue = "0"
            End If

            If ter_tercero.a_bol_esProspecto Then
                rbl_esProspecto.SelectedValue = "1"
            Else
                rbl_esProspecto.SelectedValue = "0"
            End If
            ' The price-list lookup takes a comma list of the record's active price-list ids,
            ' built the same way as the sectors.
            bus_listaprecios.ValorSeleccionado = Miscelanea.f_str_campoToComas(ter_tercero_listaprecio.f_dttter_tercero_listaprecios("active=1 and id_tercero in (" & CStr(ter_tercero.a_int_id) & ")", "", "", ""), "id_listaprecio", ",")

            txt_clasificacion.Text = ter_tercero.a_str_clasificacion
            ' The id was set to a positive value above, so for an editable record the choice comes
            ' down to a_bln_puedeEditar. Editing uses the nuevo state, which is the state
            ' imbGuardar_Click saves in. Every other case opens read-only.
            If m_bol_registroEditable Then
                If a_int_idRegistroSeleccionado = 0 AndAlso Me.a_bln_puedeCrear Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf a_int_idRegistroSeleccionado > 0 AndAlso Me.a_bln_puedeEditar Then
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                Me.a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If

            '' ocultar la creación de la cotización ya que es una nueva creación 
            tr_crearDocumento.Attributes("style") = "display:none"
        End If

        ' Restyles after filling so the validators match the loaded roles. The call also reruns
        ' s_seleccionarProspecto, which keeps the document row hidden because the id is now
        ' positive.
        s_cambiarEstilo()

    End Sub

    ''' <summary>
    ''' Builds the ter_tercero from the selected id, where 0 means new, and copies the form into it.
    ''' It inserts or updates, then runs the dependent steps in turn, each only while the error text
    ''' is still empty. A NIT conflict returns through lbl_mensaje; any other error ends in an
    ''' exception carrying the collected text.
    ''' </summary>
    Public Sub s_guardarFormulario()
        Dim v_str_guardarRegistro As String = ""
        Dim v_bol_esCreacion As Boolean = False
        ' Cleared first so that imbGuardar_Click's empty-label check reflects only this call.
        lbl_mensaje.Text = ""

        Dim ter_tercero As New ter_tercero(a_int_idRegistroSeleccionado, web.f_int_usuarioActual())
        ' Captured before the insert changes the id, because document creation further down
        ' applies only to records created in this call.
        If ter_tercero.a_int_id = 0 Then
            v_bol_esCreacion = True
        End If
        Dim mensajeNit As String = ""

        'validamos el nit
        If rbl_esCliente.SelectedValue = "1" Or rbl_esFabricante.SelectedValue = "1" Or rbl_esTransportador.SelectedValue = "1" Or rbl_esProveedor.SelectedValue = "1" Then
            ' A non-empty result means the NIT conflicts. When the NIT box is filled the check
            ' runs again below, and that result replaces this one.
            mensajeNit = Tercero.f_str_nitExistente(a_int_idRegistroSeleccionado, txt_tercero_nit.Text, web.f_str_empresaActual("ter_tercero"), False)
            ' In VB, comparing a String to Nothing treats Nothing as "", so this means a value is
            ' selected. An unselected list leaves the flag as loaded, and the string "1" or "0"
            ' converts to True or False.
            If rbl_esCliente.SelectedValue <> Nothing Then
                ter_tercero.a_bol_esCliente = rbl_esCliente.SelectedValue
            End If
            If rbl_esProveedor.SelectedValue <> Nothing Then
                ter_tercero.a_bol_esProveedor = rbl_esProveedor.SelectedValue
            End If
            If rbl_esTransportador.SelectedValue <> Nothing Then
                ter_tercero.a_bol_esTransportador = rbl_esTransportador.SelectedValue
            End If
            If rbl_esFabricante.SelectedValue <> Nothing Then
                ter_tercero.a_bol_esFabricante = rbl_esFabricante.SelectedValue
            End If

            If txt_tercero_nit.Text <> "" Then
                mensajeNit = Tercero.f_str_nitExistente(a_int_idRegistroSeleccionado, txt_tercero_nit.Text, web.f_str_empresaActual("ter_tercero"), False)
            End If
        Else ' para el caso de prospecto, todas las demas variables van a false
            ' Prospect-only path: the four business roles are forced to False whatever their lists
            ' hold.
            ter_tercero.a_bol_esCliente = False
            ter_tercero.a_bol_esProveedor = False
            ter_tercero.a_bol_esTransportador = False
            ter_tercero.a_bol_esFabricante = False
        End If

        ' Stops before any database write, so a NIT conflict never leaves a partial save.
        If mensajeNit <> "" Then
            lbl_mensaje.Text = Resources.res_mensajes.nitInvalido & ": " & mensajeNit
            Exit Sub
        End If

        ter_tercero.a_str_tercero = txt_tercero.Text
        ter_tercero.a_str_tercero_codigo = txt_tercero_codigo.Text
        ' -1 means nothing chosen in the lookup. Payment method is then stored as 0, while zone,
        ' state and nature below keep the record's current value.
        If bus_formaPago.ValorSeleccionado <> -1 Then
            ter_tercero.a_int_id_formaPago = bus_formaPago.ValorSeleccionado
        Else
            ter_tercero.a_int_id_formaPago = 0
        End If
        If bus_zona.ValorSeleccionado <> -1 Then
            ter_tercero.a_int_id_zona = bus_zona.ValorSeleccionado
        End If
        If bus_estadoTercero.ValorSeleccionado <> -1 Then
            ter_tercero.a_int_id_estadoTercero = bus_estadoTercero.ValorSeleccionado
        End If
        If bus_naturalezaTercero.ValorSeleccionado <> -1 Then
            ter_tercero.a_int_id_naturalezaTercero = bus_naturalezaTercero.ValorSeleccionado
        End If
        ter_tercero.a_str_tercero_nit = txt_tercero_nit.Text
        'fecha entrega y la forma pago pertenece exclusivamente a los proveedores
        If txt_fechaEntrega.Text <> "" Then
            ter_tercero.a_int_tiempoEntrega = CInt(txt_fechaEntrega.Text)
        Else
            ter_tercero.a_int_tiempoEntrega = 0
        End If

        ter_tercero.a_str_direccion = txt_direccion.Text
        ter_tercero.a_str_contacto = txt_contacto.Text
        ter_tercero.a_str_telefono = txt_telefono.Text
        ter_tercero.a_str_fax = txt_fax.Text
        ter_tercero.a_str_email = txt_email.Text
        ter_tercero.a_str_website = txt_website.Text
        ter_tercero.a_str_representante = txt_representante.Text
        ter_tercero.a_str_notas = txt_notas.Texto
        ter_tercero.a_str_tercero_nombreCorto = txt_tercero_nombreCorto.Text
        If rbl_esEmpresaPropia.SelectedValue <> Nothing Then
            ter_tercero.a_bol_esEmpresaPropia = rbl_esEmpresaPropia.SelectedValue
        End If

        If rbl_esProspecto.SelectedValue <> Nothing Then
            ter_tercero.a_bol_esProspecto = rbl_esProspecto.SelectedValue
        End If
        ter_tercero.a_str_clasificacion = txt_clasificacion.Text

        Dim v_int_idDocumento As Integer

        ' Id 0 takes the insert path. Later steps read ter_tercero.a_int_id as the id of the new
        ' record.
        If a_int_idRegistroSeleccionado = 0 Then
            ' Insert and the later steps report failure as non-empty text and success as "".
            v_str_guardarRegistro = ter_tercero.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing)

            ' When duplicating, the rows in the intermediate tables of the record being copied
            ' (a_int_idRegistroDuplicar) are copied to the new id.
            If v_str_guardarRegistro = "" AndAlso Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                'Duplicamos todos los registros
                v_str_guardarRegistro = Aplicacion.f_str_duplicarRegistroEnIntermedias("ter_tercero", Me.a_int_idRegistroDuplicar, ter_tercero.a_int_id, web.f_int_usuarioActual, web.f_str_empresaActual("ter_tercero"), web.f_str_licencia(True))
            End If

            If v_str_guardarRegistro = "" Then
                If v_str_guardarRegistro = "" Then

                    ' When the documentos config value CotClientesAsociados is "1", a contact is
                    ' also created for the new record, with the current user as creator.
                    Dim v_str_CotizacionClientesAsociados As String = Aplicacion.f_str_parametroGeneral("CotClientesAsociados", "documentos", web.f_str_empresaActual("gen_config"))
                    If v_str_CotizacionClientesAsociados = "1" Then

                        Dim v_usuCreador As New seg_usuario(web.f_int_usuarioActual, -1)
                        v_str_guardarRegistro = Tercero.f_str_crearContactoParaCliente(ter_tercero, v_usuCreador, Nothing)
                    End If
                End If

                If v_str_guardarRegistro = "" Then
                    ' Creates the record's first branch from its name, contact fields and address.
                    ' The branch NIT is the record's NIT with "-1" appended, so NIT "800" gives
                    ' "800-1". A zone value of 0 or below is passed as 0.
                    v_str_guardarRegistro = t_obj_sucursal.f_str_sucursal(0, 0, ter_tercero.a_int_id, IIf(bus_zona.ValorSeleccionado > 0, bus_zona.ValorSeleccionado, 0), 0, bus_estadoTercero.ValorSeleccionado, ter_tercero.a_str_tercero, ter_tercero.a_str_tercero_nit & "-1", txt_contacto.Text, txt_telefono.Text, txt_fax.Text, txt_email.Text, txt_direccion.Text, False, False, False, 0, 0)
                    ' The branch call reports success with text containing registroExitoso. That
                    ' text is turned into "" so the rest of the chain treats it as no error.
                    If v_str_guardarRegistro.Contains(respuesta.registroExitoso.ToString) Then
                        v_str_guardarRegistro = ""
                    End If
                End If

            End If
            ' Price lists are assigned only after a clean insert, contact and branch, so an earlier
            ' error is kept and stops the quotation, the sectors and the save.
            If ter_tercero.a_int_id > 0 AndAlso v_str_guardarRegistro = "" Then
                v_str_guardarRegistro = New Tercero().f_str_asignarListasTercero(ter_tercero.a_int_id, bus_listaprecios.ValorSeleccionado, web.f_int_usuarioActual(), web.f_str_empresaActual(), web.f_str_licencia(True))
            End If
        Else
            If ter_tercero.a_int_id > 0 Then
                v_str_guardarRegistro = New Tercero().f_str_asignarListasTercero(ter_tercero.a_int_id, bus_listaprecios.ValorSeleccionado, web.f_int_usuarioActual(), web.f_str_empresaActual(), web.f_str_licencia(True))
            End If

            ' On update, the price lists are written first; the record is updated only when they
            ' were, so a price-list error is kept.
            If v_str_guardarRegistro = "" Then v_str_guardarRegistro = ter_tercero.f_strActualizar(Nothing)
        End If

        ' A document is created only for a record inserted in this call, with prospect "1", after
        ' an error-free save. For a new record the prospect list must hold a value, since CDbl of
        ' an empty selection throws.
        If v_bol_esCreacion AndAlso CDbl(rbl_esProspecto.SelectedValue) = 1 And v_str_guardarRegistro = "" Then
            v_int_idDocumento = 0
            'creacion de cotización o seguimiento
            v_int_idDocumento = Tercero.f_str_crearDocumento(ter_tercero, bus_subtipoCotizacion.ValorSeleccionado, web.f_int_usuarioActual(), web.f_str_licencia(True), web.f_str_empresaActual())

            If v_int_idDocumento > 0 Then
                ' The startup script opens the new quotation form in a new browser window.
                ' Registering it with ScriptManager makes it run after a partial postback too.
                ScriptManager.RegisterStartupScript(Me.Page, Me.Page.GetType(), "documentoProspecto", "window.open('" & web.f_str_sitioWeb() & "/forms/doc/doc_documento_cotizacion" & ".aspx?id=" & v_int_idDocumento & "','_blank','');", True)
            End If
        End If
        ' Sectors are written last and only when the lookup holds a value. The comma list is
        ' turned into an integer list before being stored for the record id.
        If v_str_guardarRegistro = "" AndAlso bus_sector.ValorSeleccionado.ToString <> "" Then
            Dim ter_tercero_sector As New ter_tercero_sector(web.f_int_usuarioActual())
            v_str_guardarRegistro = ter_tercero_sector.f_str_actualizarXtercero(Miscelanea.f_intV_crearLista(bus_sector.ValorSeleccionado), ter_tercero.a_int_id, web.f_str_empresaActual("ter_tercero"), web.f_str_licencia(True))
        End If

        ' Every collected error ends here as an exception prefixed with the generic save-error
        ' text, and imbGuardar_Click does not catch it.
        If v_str_guardarRegistro <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & v_str_guardarRegistro)
        Else
            ' After an insert the id moves from 0 to the new id. Storing it and restyling makes
            ' the form act on the saved record; an update leaves the id unchanged and skips this.
            If a_int_idRegistroSeleccionado <> ter_tercero.a_int_id Then
                a_int_idRegistroSeleccionado = ter_tercero.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a SQL condition that starts with "1=1" so each filled field can simply append " and
    ''' ...". Text fields use LIKE '%...%' with single quotes doubled, lookups skip -1, and radio
    ''' values are appended as they are. Example: name O'Brien with zone 5 gives "1=1 and [tercero]
    ''' like '%O''Brien%' and [id_zona] =5".
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String

        Dim v_str_txt_tercero As String = "1=1"
        If txt_tercero.Text <> "" Then
            v_str_txt_tercero += " and [tercero] like '%" & txt_tercero.Text.Replace("'", "''") & "%'"
        End If
        If txt_tercero_codigo.Text <> "" Then
            v_str_txt_tercero += " and [tercero_codigo] like '%" & txt_tercero_codigo.Text.Replace("'", "''") & "%'"
        End If
        If bus_zona.ValorSeleccionado <> -1 Then
            v_str_txt_tercero += " and [id_zona] =" & bus_zona.ValorSeleccionado
        End If
        If bus_estadoTercero.ValorSeleccionado <> -1 Then
            v_str_txt_tercero += " and [id_estadoTercero] =" & bus_estadoTercero.ValorSeleccionado
        End If
        ' Multi-select lookups pass through f_str_listaEnteros so the IN list holds only integers.
        ' If no token parses, the criterion is left out.
        If bus_listaprecios.ValorSeleccionado <> "" Then
            Dim v_str_listasPrecio As String = f_str_listaEnteros(bus_listaprecios.ValorSeleccionado)
            If v_str_listasPrecio <> "" Then
                v_str_txt_tercero += " and [id] in (select id_tercero from ter_tercero_listaPrecio where id_listaPrecio in (" & v_str_listasPrecio & ") and active=1)"
            End If
        End If
        If bus_sector.ValorSeleccionado <> "" Then
            Dim v_str_sectores As String = f_str_listaEnteros(bus_sector.ValorSeleccionado)
            If v_str_sectores <> "" Then
                v_str_txt_tercero += " and [id] in (select id_tercero from ter_tercero_sector where id_sector in (" & v_str_sectores & ") and active=1)"
            End If
        End If
        If bus_naturalezaTercero.ValorSeleccionado <> -1 Then
            v_str_txt_tercero += " and [id_naturalezaTercero] =" & bus_naturalezaTercero.ValorSeleccionado
        End If
        If txt_tercero_nit.Text <> "" Then
            v_str_txt_tercero += " and [tercero_nit] like '%" & txt_tercero_nit.Text.Replace("'", "''") & "%'"
        End If
        If txt_direccion.Text <> "" Then
            v_str_txt_tercero += " and [direccion] like '%" & txt_direccion.Text.Replace("'", "''") & "%'"
        End If
        If txt_contacto.Text <> "" Then
            v_str_txt_tercero += " and [contacto] like '%" & txt_contacto.Text.Replace("'", "''") & "%'"
        End If
        If txt_telefono.Text <> "" Then
            v_str_txt_tercero += " and [telefono] like '%" & txt_telefono.Text.Replace("'", "''") & "%'"
        End If
        If txt_fax.Text <> "" Then
            v_str_txt_tercero += " and [fax] like '%" & txt_fax.Text.Replace("'", "''") & "%'"
        End If
        If txt_email.Text <> "" Then
            v_str_txt_tercero += " and [email] like '%" & txt_email.Text.Replace("'", "''") & "%'"
        End If
        If txt_website.Text <> "" Then
            v_str_txt_tercero += " and [website] like '%" & txt_website.Text.Replace("'", "''") & "%'"
        End If
        If txt_representante.Text <> "" Then
            v_str_txt_tercero += " and [representante] like '%" & txt_representante.Text.Replace("'", "''") & "%'"
        End If
        If txt_notas.Texto <> "" Then
            v_str_txt_tercero += " and [notas] like '%" & txt_notas.Texto.Replace("'", "''") & "%'"
        End If
        If txt_tercero_nombreCorto.Text <> "" Then
            v_str_txt_tercero += " and [tercero_nombreCorto] like '%" & txt_tercero_nombreCorto.Text.Replace("'", "''") & "%'"
        End If
        ' An empty selection adds no condition. The values this control sets are "0" and "1",
        ' compared directly with the flag column.
        If rbl_esCliente.SelectedValue <> "" Then
            v_str_txt_tercero += " and [esCliente] = " & rbl_esCliente.SelectedValue
        End If
        If rbl_esProveedor.SelectedValue <> "" Then
            v_str_txt_tercero += " and [esProveedor] = " & rbl_esProveedor.SelectedValue
        End If
        If rbl_esTransportador.SelectedValue <> "" Then
            v_str_txt_tercero += " and [esTransportador] = " & rbl_esTransportador.SelectedValue
        End If
        If rbl_esFabricante.SelectedValue <> "" Then
            v_str_txt_tercero += " and [esFabricante] = " & rbl_esFabricante.SelectedValue
        End If
        If rbl_esEmpresaPropia.SelectedValue <> "" Then
            v_str_txt_tercero += " and [esEmpresaPropia] = " & rbl_esEmpresaPropia.SelectedValue
        End If
        If rbl_esProspecto.SelectedValue <> "" Then
            v_str_txt_tercero += " and [esProspecto] = " & rbl_esProspecto.SelectedValue
        End If
        If txt_clasificacion.Text <> "" Then
            v_str_txt_tercero += " and [clasificacion] like '%" & txt_clasificacion.Text.Replace("'", "''") & "%'"
        End If

        If bus_formaPago.ValorSeleccionado <> -1 Then
            v_str_txt_tercero += " and [id_formaPago] =" & bus_formaPago.ValorSeleccionado
        End If
        ' Text that is not an integer is ignored here without error, whereas saving the same text
        ' makes CInt throw.
        If txt_fechaEntrega.Text <> "" Then
            Dim v_int_tiempoEntrega As Integer
            If Integer.TryParse(txt_fechaEntrega.Text, v_int_tiempoEntrega) Then
                v_str_txt_tercero += " and [tiempoEntrega] = " & v_int_tiempoEntrega
            End If
        End If

        ' Assigning to the function name sets the return value.
        f_str_obtenerFiltro = v_str_txt_tercero

    End Function

    ''' <summary>
    ''' Splits on commas, trims each token and keeps only those that parse as Integer, written back
    ''' in normal form. Example: "3, x,07" gives "3,7". Empty input, or input with no valid token,
    ''' gives "".
    ''' </summary>
    Private Function f_str_listaEnteros(ByVal p_str_valores As String) As String
        Dim v_lst_valores As New System.Collections.Generic.List(Of String)
        For Each v_str_valor As String In p_str_valores.Split(","c)
            Dim v_int_valor As Integer
            If Integer.TryParse(v_str_valor.Trim(), v_int_valor) Then
                v_lst_valores.Add(v_int_valor.ToString())
            End If
        Next
        Return String.Join(",", v_lst_valores.ToArray())
    End Function

#Region "Toogle de ayuda del campo"

    ''' <summary>
    ''' Attaches the help bubble. Click and focus call s_mostrarBocadillo with the field's help text
    ''' placed inside single quotes in the script, and blur or keypress hide it. Lookups and the
    ''' notes control take the text through their own properties. Radio lists clear
    ''' document.onmousedown on mouseover and restore ocultar_bocadillo on mouseout, so pressing
    ''' inside a list does not close its bubble.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        txt_tercero.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero & "')"
        txt_tercero.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero & "')"
        txt_tercero.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tercero.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_tercero_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero_codigo & "')"
        txt_tercero_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero_codigo & "')"
        txt_tercero_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tercero_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        bus_zona.textoBocadillo = Resources.res_campoAyuda.ter_tercero_id_zona
        bus_estadoTercero.textoBocadillo = Resources.res_campoAyuda.ter_tercero_id_estadotercero
        bus_naturalezaTercero.textoBocadillo = Resources.res_campoAyuda.ter_tercero_id_naturalezatercero

        txt_tercero_nit.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero_nit & "')"
        txt_tercero_nit.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero_nit & "')"
        txt_tercero_nit.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tercero_nit.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_direccion.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_direccion & "')"
        txt_direccion.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_direccion & "')"
        txt_direccion.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_direccion.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_contacto.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_contacto & "')"
        txt_contacto.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_contacto & "')"
        txt_contacto.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_contacto.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_telefono.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_telefono & "')"
        txt_telefono.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_telefono & "')"
        txt_telefono.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_telefono.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_fax.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_fax & "')"
        txt_fax.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_fax & "')"
        txt_fax.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_fax.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_email.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_email & "')"
        txt_email.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_email & "')"
        txt_email.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_email.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_website.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_website & "')"
        txt_website.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_website & "')"
        txt_website.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_website.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_representante.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_representante & "')"
        txt_representante.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_representante & "')"
        txt_representante.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_representante.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_notas.TextoBocadillo = Resources.res_campoAyuda.ter_tercero_notas

        txt_tercero_nombreCorto.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero_nombrecorto & "')"
        txt_tercero_nombreCorto.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_tercero_nombrecorto & "')"
        txt_tercero_nombreCorto.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tercero_nombreCorto.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        rbl_esCliente.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_escliente & "')"
        rbl_esCliente.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_escliente & "')"
        rbl_esCliente.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esCliente.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        rbl_esProveedor.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esproveedor & "')"
        rbl_esProveedor.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esproveedor & "')"
        rbl_esProveedor.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esProveedor.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        rbl_esTransportador.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_estransportador & "')"
        rbl_esTransportador.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_estransportador & "')"
        rbl_esTransportador.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esTransportador.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        rbl_esFabricante.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esfabricante & "')"
        rbl_esFabricante.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esfabricante & "')"
        rbl_esFabricante.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esFabricante.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        rbl_esEmpresaPropia.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esempresapropia & "')"
        rbl_esEmpresaPropia.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esempresapropia & "')"
        rbl_esEmpresaPropia.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esEmpresaPropia.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        txt_clasificacion.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_clasificacion & "')"
        txt_clasificacion.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_clasificacion & "')"
        txt_clasificacion.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_clasificacion.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        ' _esProspecto
        rbl_esProspecto.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esprospecto & "')"
        rbl_esProspecto.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.ter_tercero_esprospecto & "')"
        rbl_esProspecto.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_esProspecto.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        bus_formaPago.textoBocadillo = Resources.res_campoAyuda.doc_documento_ordencompra_id_formapago

    End Sub

    ''' <summary>
    ''' Clears only the onclick and onfocus handlers and the bubble texts of the controls. The
    ''' hide-only blur, keypress and mouse handlers stay, and so do the onChange role script and the
    ''' delivery field's numeric keypress filter set at startup.
    ''' </summary>
    Private Sub quitarToolTipAyuda()

        txt_tercero.Attributes("onclick") = ""
        txt_tercero.Attributes("onfocus") = ""

        txt_tercero_codigo.Attributes("onclick") = ""
        txt_tercero_codigo.Attributes("onfocus") = ""

        bus_zona.textoBocadillo = ""
        bus_estadoTercero.textoBocadillo = ""
        bus_naturalezaTercero.textoBocadillo = ""
        bus_formaPago.textoBocadillo = ""
        bus_naturalezaTercero.textoBocadillo = ""

        txt_tercero_nit.Attributes("onclick") = ""
        txt_tercero_nit.Attributes("onfocus") = ""

        txt_direccion.Attributes("onclick") = ""
        txt_direccion.Attributes("onfocus") = ""

        txt_contacto.Attributes("onclick") = ""
        txt_contacto.Attributes("onfocus") = ""

        txt_telefono.Attributes("onclick") = ""
        txt_telefono.Attributes("onfocus") = ""

        txt_fax.Attributes("onclick") = ""
        txt_fax.Attributes("onfocus") = ""

        txt_email.Attributes("onclick") = ""
        txt_email.Attributes("onfocus") = ""

        txt_website.Attributes("onclick") = ""
        txt_website.Attributes("onfocus") = ""

        txt_representante.Attributes("onclick") = ""
        txt_representante.Attributes("onfocus") = ""

        txt_fechaEntrega.Attributes("onclick") = ""
        txt_fechaEntrega.Attributes("onfocus") = ""

        txt_notas.TextoBocadillo = ""

        txt_tercero_nombreCorto.Attributes("onclick") = ""
        txt_tercero_nombreCorto.Attributes("onfocus") = ""

        rbl_esCliente.Attributes("onclick") = ""
        rbl_esCliente.Attributes("onfocus") = ""

        rbl_esProveedor.Attributes("onclick") = ""
        rbl_esProveedor.Attributes("onfocus") = ""

        rbl_esTransportador.Attributes("onclick") = ""
        rbl_esTransportador.Attributes("onfocus") = ""

        rbl_esFabricante.Attributes("onclick") = ""
        rbl_esFabricante.Attributes("onfocus") = ""

        rbl_esEmpresaPropia.Attributes("onclick") = ""
        rbl_esEmpresaPropia.Attributes("onfocus") = ""

        txt_clasificacion.Attributes("onclick") = ""
        txt_clasificacion.Attributes("onfocus") = ""

        ' _esProspecto        
        rbl_esProspecto.Attributes("onclick") = ""
        rbl_esProspecto.Attributes("onfocus") = ""

    End Sub

#End Region

#Region "Busqueda"
    Private Sub s_mostrarControlesBusqueda()

    End Sub

    Private Sub s_ocultarControlesBusqueda()

    End Sub
    ''' <summary>
    ''' Builds the onChange call to the client function obligatoriosTipoTercero. It passes 28 client
    ''' ids as positional arguments: the role lists, the required validators, the lookups'
    ''' validators, the labels and the NIT regex validator. The script reads them by position, so
    ''' adding, removing or reordering an argument has to be matched in the script.
    ''' </summary>
    Private Function s_funcionJavascriptRBL() As String
        Return ("javascript:obligatoriosTipoTercero('" & rbl_esCliente.ClientID & "','" &
                                                     rbl_esProveedor.ClientID & "','" &
                                                     rbl_esFabricante.ClientID & "','" &
                                                     rbl_esTransportador.ClientID & "','" &
                                                     rbl_esProspecto.ClientID & "','" &
                                                     rfv_tercero_nombreCorto.ClientID & "','" &
                                                     rfv_direccion.ClientID & "','" &
                                                     rfv_esCliente.ClientID & "','" &
                                                     rfv_esProveedor.ClientID & "','" &
                                                     rfv_esTransportador.ClientID & "','" &
                                                     rfv_esFabricante.ClientID & "','" &
                                                     rfv_tercero_nit.ClientID & "','" &
                                                     bus_zona.a_str_ClienteIDValidador & "','" &
                                                     bus_estadoTercero.a_str_ClienteIDValidador & "','" &
                                                     bus_naturalezaTercero.a_str_ClienteIDValidador & "','" &
                                                     rfv_contacto.ClientID & "','" &
                                                     lbl_tercero_nombreCorto.ClientID & "','" &
                                                     lbl_tercero_nit.ClientID & "','" &
                                                     lbl_id_zona.ClientID & "','" &
                                                     lbl_id_estadoTercero.ClientID & "','" &
                                                     lbl_id_naturalezaTercero.ClientID & "','" &
                                                     lbl_direccion.ClientID & "','" &
                                                     lbl_contacto.ClientID & "','" &
                                                     lbl_esCliente.ClientID & "','" &
                                                     lbl_esFabricante.ClientID & "','" &
                                                     lbl_esProveedor.ClientID & "','" &
                                                     lbl_esTransportador.ClientID & "','" &
                                                     rev_nit.ClientID & "')")

    End Function

    ''' <summary>
    ''' The server-side counterpart of the client role script. A pure prospect, with all four
    ''' business roles "0" or empty and prospect "1", gets plain labels, most validators off and
    ''' contact mandatory; anything else gets the normal mandatory set. Example: client "", supplier
    ''' "0", manufacturer "", transporter "0", prospect "1" selects prospect mode, while client "1"
    ''' with prospect "1" selects normal mode. It ends by hiding the document row and calling
    ''' s_seleccionarProspecto, which may show it again.
    ''' </summary>
    Private Sub s_cambiarEstilo()
        If ((rbl_esCliente.SelectedValue = "0" Or rbl_esCliente.SelectedValue = "") And
                   (rbl_esProveedor.SelectedValue = "0" Or rbl_esProveedor.SelectedValue = "") And
                   (rbl_esFabricante.SelectedValue = "0" Or rbl_esFabricante.SelectedValue = "") And
                   (rbl_esTransportador.SelectedValue = "0" Or rbl_esTransportador.SelectedValue = "") And
                       rbl_esProspecto.SelectedValue = "1") Then ' si es prospecto

            'Se aplica el estilo al label
            lbl_tercero_nombreCorto.CssClass = "lbl"
            lbl_tercero_nit.CssClass = "lbl"

            lbl_id_zona.CssClass = "lbl"
            lbl_id_sector.CssClass = "lbl"
            lbl_id_estadoTercero.CssClass = "lbl"
            lbl_id_naturalezaTercero.CssClass = "lbl"
            lbl_direccion.CssClass = "lbl"

            'Se desactivan los validadores
            rfv_tercero_nombreCorto.Enabled = False
            rfv_tercero_nit.Enabled = False

            bus_zona.a_bln_obligatorio = False
            bus_sector.a_bln_obligatorio = False
            bus_estadoTercero.a_bln_obligatorio = False
            bus_naturalezaTercero.a_bln_obligatorio = False
            rfv_direccion.Enabled = False
            ' In prospect mode the NIT pattern is not checked, even when one is configured.
            rev_nit.Enabled = False


            rfv_esCliente.Enabled = False
            rfv_esProveedor.Enabled = False
            rfv_esTransportador.Enabled = False
            rfv_esFabricante.Enabled = False

            'campos para prospecto
            lbl_contacto.CssClass = "lblobligatorio"
            lbl_esCliente.CssClass = "lbl"
            lbl_esFabricante.CssClass = "lbl"
            lbl_esProveedor.CssClass = "lbl"
            lbl_esTransportador.CssClass = "lbl"
            lbl_fechaEntrega.CssClass = "lbl"
            lbl_formaPago.CssClass = "lbl"
            rfv_contacto.Enabled = True


            ' Turns off the validators inside each lookup, found by the ids rfv_buscado and
            ' rfvListado. Each lookup must contain both, because FindControl returns Nothing
            ' otherwise and setting Enabled would then throw.
            CType(bus_zona.FindControl("rfv_buscado"), RequiredFieldValidator).Enabled = False
            CType(bus_estadoTercero.FindControl("rfv_buscado"), RequiredFieldValidator).Enabled = False
            CType(bus_naturalezaTercero.FindControl("rfv_buscado"), RequiredFieldValidator).Enabled = False
            CType(bus_zona.FindControl("rfvListado"), RequiredFieldValidator).Enabled = False
            CType(bus_estadoTercero.FindControl("rfvListado"), RequiredFieldValidator).Enabled = False
            CType(bus_naturalezaTercero.FindControl("rfvListado"), RequiredFieldValidator).Enabled = False
        Else 'estado normal

            'Se aplica el estilo al label
            lbl_tercero_nombreCorto.CssClass = "lblobligatorio"
            lbl_tercero_nit.CssClass = "lblobligatorio"

            lbl_id_zona.CssClass = "lblobligatorio"
            lbl_id_sector.CssClass = "lbl"
            lbl_fechaEntrega.CssClass = "lbl"
            lbl_id_estadoTercero.CssClass = "lblobligatorio"
            lbl_id_naturalezaTercero.CssClass = "lblobligatorio"
            lbl_direccion.CssClass = "lblobligatorio"
            lbl_formaPago.CssClass = "lblobligatorio"


            'Se activan los validadores
            rfv_tercero_nombreCorto.Enabled = True
            rfv_tercero_nit.Enabled = True

            bus_zona.a_bln_obligatorio = True
            ' Sector is optional in both modes.
            bus_sector.a_bln_obligatorio = False
            bus_estadoTercero.a_bln_obligatorio = True
            bus_naturalezaTercero.a_bln_obligatorio = True
            rfv_direccion.Enabled = True
            ' In normal mode the NIT pattern is checked only when the config supplied one in
            ' s_inicializarControles.
            rev_nit.Enabled = rev_nit.ValidationExpression <> ""


            rfv_esCliente.Enabled = True
            rfv_esProveedor.Enabled = True
            rfv_esTransportador.Enabled = True
            rfv_esFabricante.Enabled = True

            rfv_esCliente.Enabled = True
            rfv_esProveedor.Enabled = True
            rfv_esTransportador.Enabled = True
            rfv_esFabricante.Enabled = True
            'campos para prospecto
            lbl_contacto.CssClass = "lbl"
            lbl_esCliente.CssClass = "lblobligatorio"
            lbl_esFabricante.CssClass = "lblobligatorio"
            lbl_esProveedor.CssClass = "lblobligatorio"
            lbl_esTransportador.CssClass = "lblobligatorio"
            lbl_formaPago.CssClass = "lbl"
            rfv_contacto.Enabled = False

            CType(bus_zona.FindControl("rfv_buscado"), RequiredFieldValidator).Enabled = True
            CType(bus_estadoTercero.FindControl("rfv_buscado"), RequiredFieldValidator).Enabled = True
            CType(bus_naturalezaTercero.FindControl("rfv_buscado"), RequiredFieldValidator).Enabled = True

            CType(bus_zona.FindControl("rfvListado"), RequiredFieldValidator).Enabled = True
            CType(bus_estadoTercero.FindControl("rfvListado"), RequiredFieldValidator).Enabled = True
            CType(bus_naturalezaTercero.FindControl("rfvListado"), RequiredFieldValidator).Enabled = True
        End If

        '' ocultar la creación de la cotización ya que es una nueva creación 
        tr_crearDocumento.Attributes("style") = "display:none"
        ' seleccion prospecto
        s_seleccionarProspecto()

    End Sub
#End Region

    ''' <summary>
    ''' While creating or duplicating, a supplier change shows or hides the delivery and payment
    ''' fields. In other states visibility is left to s_cambiarEstadoControles and s_enlazar.
    ''' </summary>
    Protected Sub rbl_esProveedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbl_esProveedor.SelectedIndexChanged

        'FECHA ENTREGA PROGRAMADA AL MOMENTO DE CREAR
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            ' The event is raised after a selection, so the value is "0" or "1" when CDbl reads
            ' it.
            If CDbl(rbl_esProveedor.SelectedValue) = 1 Then
                lbl_fechaEntrega.Visible = True
                txt_fechaEntrega.Visible = True
                lbl_formaPago.Visible = True
                bus_formaPago.Visible = True
            Else
                lbl_fechaEntrega.Visible = False
                txt_fechaEntrega.Visible = False
                lbl_formaPago.Visible = False
                bus_formaPago.Visible = False
            End If
        End If

    End Sub

End Class
