' Implements the document request form control, routing data through the form state
' `a_enu_estadoFormulario` and the selected record id `a_int_idRegistroSeleccionado`, which every
' handler checks. On the first load it registers client scripts and sets up field rules and locks.
' The save button either saves a new or duplicated record and refreshes the grid, or, in search
' mode, sends a filter to the grid. The third party, branch and equipment selectors fill dependent
' controls only while a new or duplicated record with no selected id is being entered.
Imports System.Web.UI
Imports capadatos
Imports capadatos.samm_datos

Imports samm_web

Imports System.Web
Imports System.Web.UI.WebControls


Partial Public Class controles_seg_doc_documento_solicitud
    Inherits formularioASCX

#Region " Propiedades y métodos intregrados "

    ''' <summary>
    ''' Hides the inherited member and returns the context profile cast to the default profile type.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

#End Region


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load


        ' Both startup scripts are registered on every load, postbacks included, so they are
        ' emitted again after each round trip.
        ScriptManager.RegisterStartupScript(Me.Page, Me.GetType, "JavaScript", "javascript:restaurar_enter('" & Me.imbGuardar.ClientID & "');", True)
        ' Looks up the inner `dv_fecha` element of the copy date control and sets its CSS class on
        ' the client, so this line depends on that element existing.
        ScriptManager.RegisterStartupScript(Page, Page.GetType(), "noVisibleFechaCopia", "document.getElementById('" & CType(fec_fecha_fhCopia.FindControl("dv_fecha"), System.Web.UI.HtmlControls.HtmlGenericControl).ClientID & "').setAttribute('class', 'fec_fecha_fhCopiaOcultar');", True)

        If Not IsPostBack Then

            ' These includes are added only on the first load, and their query string changes with
            ' the application version.
            ScriptManager.RegisterClientScriptInclude(Me.Page, GetType(Page), "Documentos", "../../js/Documento/Documentos.js?" & samm_logica.Aplicacion.f_str_version)
            ScriptManager.RegisterClientScriptInclude(Me.Page, GetType(Page), "Envio", "../../js/Documento/EnvioCorreos.js?" & samm_logica.Aplicacion.f_str_version)

            'establecemos los campos que mandaran mail cuando se actualicen (paralelo De la funcion s_recorre_campos_y_genera_sql en la clase doc_documento)...
            s_estrategiaDocumento()

            'bloqueos y demás para cuando el documento tiene estados y demás
            s_inicializarControles()


        End If

    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click


        ' Other form states, such as editing an existing record, do nothing here.
        If (a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar) Then

            s_guardarFormulario()

            ' An empty message label counts as a successful save, and only then are the grid and
            ' the master page's `upp_barra` panel refreshed.
            If lbl_mensaje.Text = "" Then
                OnActualizaGrilla(New CommandEventArgs("guardarRegistro", a_str_argumento))
                CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
            End If
            'Todos los mensajes que se muestre se generan desde otra persona

        ElseIf (a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.busqueda) Then

            ' In search mode nothing is saved, and the filter built from the fields goes to the
            ' grid as the command argument.
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))

        End If
    End Sub

    ''' <summary>
    ''' Adds or removes the help tooltips to match the checkbox.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(sender As Object, e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

    Protected Sub bus_tercero_cliente_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_tercero_cliente.seleccionar

        'Ocultamos los Td lbl
        s_bus_tercero((a_int_idRegistroSeleccionado = 0))

        ' `And` evaluates every operand, and all three must hold: no selected record, a positive
        ' selection, and a new or duplicate form.
        If (a_int_idRegistroSeleccionado = 0 And
            bus_tercero_cliente.ValorSeleccionado > 0 And
            (a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo)) Then

            Dim ter_tercero As New samm_datos.ter_tercero(bus_tercero_cliente.ValorSeleccionado, -1)

            s_llenarcontroles(ter_tercero)

        End If

    End Sub

    Protected Sub bus_sucursal_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_sucursal.seleccionar

        'Ocultamos los Td lbl
        s_bus_sucursal((a_int_idRegistroSeleccionado = 0))

        If (a_int_idRegistroSeleccionado = 0 And
            bus_sucursal.ValorSeleccionado > 0 And
            (a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo)) Then

            Dim ter_sucursal As New samm_datos.ter_sucursal(bus_sucursal.ValorSeleccionado, -1)

            s_llenarcontroles(ter_sucursal)

        Else
            ' Runs whenever the fill condition fails, including edit mode. The document id comes
            ' from the `src` query string, and `CInt` throws if it is missing or not numeric.
            Dim doc_documento As New doc_documento(CInt(Request.QueryString("src")), -1)

            ' For documents with type id 9, the equipment selector is cleared and limited to
            ' active rental detail rows of this document whose `estadoalquiler` is from 1 to 2.
            If doc_documento.a_int_id_tipodocumento = 9 Then

                bus_equipo.s_limpiar()

                Dim doc_documento_alquiler As New doc_documento_alquiler(doc_documento.a_int_id, -1)
                Me.bus_equipo.a_str_filtros = "id in (select id_equipo from equ_detalleAlquiler where active = 1 and [id_documento.alquiler] = " & doc_documento_alquiler.a_int_id & " and estadoalquiler Between 1 and 2)"
            End If
        End If

    End Sub

    Protected Sub bus_equipo_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_equipo.seleccionar

        'Ocultamos los Td lbl
        s_bus_equipo((a_int_idRegistroSeleccionado = 0))

        If (a_int_idRegistroSeleccionado = 0 And
         bus_equipo.ValorSeleccionado > 0 And
         (a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.duplicar Or a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo)) Then

            ' The taxonomy control gets the equipment id before the dependent controls are filled
            ' from the equipment record.
            tax_taxonomia.a_int_idEquipo = bus_equipo.ValorSeleccionado

            'se requiere cargar la taxonomia del padre
            Dim eqEquipo As New equ_equipo(bus_equipo.ValorSeleccionado, -1)
            s_llenarcontroles(eqEquipo)

        End If

    End Sub

End Class
