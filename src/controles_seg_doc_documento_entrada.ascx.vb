' Drives an entry-document form and records an equipment traceability movement linked to that
' document. On the first request the control applies its document strategy. The save button either
' saves the form or sends a search filter to the grid, depending on the form state. Each state
' change clears or shows the search range controls and applies edit or read-only properties.
' f_str_generarTrazabilidad loads the OT, its equipment, the entry document, the own company and
' the support branch, then registers a movement and returns its message.
Option Strict On
#Region "Directivas"
Imports System
Imports System.Data.SqlClient
Imports capadatos.samm_datos
Imports System.Data
Imports System.Web
Imports samm_web
Imports samm_logica

#End Region


Partial Public Class controles_seg_doc_documento_entrada
    Inherits samm_web.formularioASCX


    ''' <summary>
    ''' Fills a traceability record with the entry document's date, the equipment's current
    ''' horometer and the document id, reassigns the equipment to the own company and support
    ''' branch, saves it, and returns the message from registering the movement.
    ''' </summary>
    Function f_str_generarTrazabilidad(p_int_idOT As Integer, p_int_idDocentrada As Integer) As String


        Dim _dttDatos As DataTable
        Dim _int_idEqu As Integer = 0
        Dim _str_msg As String = ""
        'Se crea objeto trazabilidad 
        Dim _trz As New capadatos.samm_datos.equ_trazabilidad(web.f_int_usuarioActual())
        Dim _ot As New capadatos.samm_datos.doc_documento_ot(p_int_idOT, -1)

        'Se busca el equipo del OT
        Dim _equ As New capadatos.samm_datos.equ_equipo(_ot.a_int_id_equipo, web.f_int_usuarioActual)


        Dim _subtipoDocto As New capadatos.samm_datos.doc_subtipoDocumento(14, web.f_int_usuarioActual)

        Dim _docEntrada As New capadatos.samm_datos.doc_documento_entrada(p_int_idDocentrada, -1)

        'Se carga la empresa propia
        _dttDatos = capadatos.samm_datos.ter_tercero.f_dttter_terceros(" active=1 and id>0 and  esempresapropia=1", "", "", "")


        'Si recibe un equipo por parametro
        If Request.QueryString("equ") IsNot Nothing AndAlso Request.QueryString("equ") <> "" Then
            ' CInt throws on a non-numeric value. When the parameter is present, this equipment
            ' replaces the OT's equipment, so the OT's equipment is used only when "equ" is absent
            ' or empty.
            _int_idEqu = CInt(Request.QueryString("equ"))
            _equ = New capadatos.samm_datos.equ_equipo(_int_idEqu, web.f_int_usuarioActual)
        End If


        With _trz
            .a_bol_esSoporte = False

            ' The movement takes the entry document's date, not the current time.
            .a_dat_fecha_ff = _docEntrada.a_dat_fecha_fh

            .a_dbl_horometro = _equ.a_dbl_horometroActual
            .a_int_id_equipo = _equ.a_int_id

            'Se toman datos de la empresa propia
            If _dttDatos.Rows.Count > 0 Then

                ' If several terceros match, only the first row is used. With no rows, neither the
                ' record nor the equipment gets a tercero here.
                .a_int_id_tercero = CInt(_dttDatos.Rows(0).Item("id"))
                _equ.a_int_id_tercero = .a_int_id_tercero
            End If

            ' The same table variable is reused for the branch lookup. Again the first match wins,
            ' and no match leaves the sucursal unset.
            _dttDatos = ter_sucursal.f_dttter_sucursales(" active=1 and id>0 and parasoporte=1", "", "", "")
            If _dttDatos.Rows.Count > 0 Then

                .a_int_id_sucursal = CInt(_dttDatos.Rows(0).Item("id"))
                _equ.a_int_id_sucursal = .a_int_id_sucursal
            End If

            .a_str_trazabilidad = _subtipoDocto.a_str_subtipoDocumento
            .a_int_id_documento = p_int_idDocentrada
            .a_int_id_tipoTrazabilidad = 4

        End With

        ' The equipment is saved with its new tercero and branch before the movement is
        ' registered. The returned string is discarded.
        _equ.f_strActualizar(Nothing)

        ' The message from f_str_regMovimiento is passed back to the caller unchanged.
        _str_msg = Equipo.f_str_regMovimiento(_trz, _equ, web.f_str_licencia(True), web.f_str_empresaActual("equ_equipo"))


        Return _str_msg

    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' This setup runs only on the first request, so postbacks keep whatever state the user has
        ' reached.
        If Not IsPostBack Then
            s_estrategiaDocumento()
            vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
        End If
    End Sub

    ''' <summary>Saves in the new and duplicate states; in search it sends the filter to the grid.</summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            s_guardarFormulario()
            ' An empty message label is the sign that saving succeeded.
            If lbl_mensaje.Text = "" Then
                OnActualizaGrilla(New CommandEventArgs("guardarRegistro", a_str_argumento))
                CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
            End If
        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

    ''' <summary>
    ''' Search clears the form and shows the range boxes; the other states hide them and apply
    ''' the required fields (the base has just enabled every validator), then the edit defaults
    ''' or the read-only properties.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base call must come first, because it enables every validator and the required-field
        ' setup below narrows that set.
        MyBase.s_cambiarEstadoControles()
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            s_limpiarControles()
            s_mostrarControlesBusqueda()
            s_quitarPropiedadesEdicion()
        Else
            s_ocultarControlesBusqueda()
            camposRequeridosObligatorios()
            ' Only visualization removes edit properties. Nuevo, duplicar and any other non-search
            ' state get the edit defaults.
            If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then s_quitarPropiedadesEdicion() Else s_controlesEdicion()
        End If
        ' This runs in every state, after the state-specific setup.
        s_esconderCampoFechaCierre()
    End Sub

    Public Overrides Sub s_limpiarControles()
        ' Clears both the edit boxes and the search-range boxes (the _bus ones), so no old range
        ' value survives into a new search.
        For Each v_txt As TextBox In New TextBox() {txt_documento_entrada, txt_telefonoEntrega, txt_asunto, txt_solicitante, txt_documento_codigo, txt_documento_numero, txt_documento_numero_bus, txt_prefijo, txt_subtotal, txt_subtotal_bus, txt_descuento, txt_descuento_bus, txt_iva, txt_iva_bus, txt_total, txt_total_bus, txt_costo, txt_costo_bus, txt_rentabilidad, txt_rentabilidad_bus, txt_trm, txt_trm_bus}
            v_txt.Text = ""
        Next
        txt_direccionEntrega.Texto = ""
        txt_observaciones.Texto = ""
        For Each v_bus As samm_controles.busquedaAvanzada In New samm_controles.busquedaAvanzada() {bus_usuario_recibe, bus_tercero_transportador, bus_sucursal, bus_subtipoDocumento, bus_tercero_cliente, bus_documento, bus_tercero_proveedor, bus_prioridadDocumento, bus_moneda, bus_estadoTipoDocumento, bus_motivoestado, busContactos}
            v_bus.s_limpiar()
        Next
        For Each v_fec As samm_controles.fechaAvanzada In New samm_controles.fechaAvanzada() {fec_fecha_fh, fec_fecha_fh_bus, fec_fechaSugerida_fh, fec_fechaSugerida_fh_bus, fec_fechaCierre_ff, fec_fechaCierre_ff_bus, fec_fechaLimite_fh, fec_fechaLimite_fh_bus}
            ' Setting Nothing leaves each date picker with no selection rather than a default
            ' date.
            v_fec.FechaSeleccionada = Nothing
        Next
        rbl_esPorAjuste.ClearSelection()
    End Sub
End Class
