' Code behind a request-document form control that attaches help bubbles to its fields, switches
' range-search inputs on and off, and fills requester, contact and location fields from a client,
' branch, equipment or contact record. s_bus_tercero is the main path when the client changes. It
' shows blocked-state labels, builds the parameters and filters of the branch, equipment and
' contact lookups, auto-selects a lone branch, rebinds the lookups and, on a new form, fills
' fields from the client. The s_llenarcontroles overloads write into the same text boxes, so the
' order of calls decides which value remains. Option Strict Off lets Object values from DataRow
' items and IIf be compared and assigned to Integer and String targets through late-bound
' conversion.
Option Strict Off
Imports capadatos.samm_datos
Imports samm_web.web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.HttpContext


Partial Public Class controles_seg_doc_documento_solicitud
    Inherits samm_web.formularioASCX

#Region "ayudas"

    ''' <summary>
    ''' Lookup and date controls take their help text through their own bubble property. Plain text
    ''' boxes and the radio list instead get inline JavaScript that calls s_mostrarBocadillo on
    ''' click or focus and hides tbl_bocadillo on blur or keypress. Each help string is placed
    ''' inside single quotes in the generated script.
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        bus_departamentoSolicitud.textoBocadillo = Resources.res_campoAyuda.doc_documento_solicitud_id_departamentosolicitud
        bus_medioSolicitud.textoBocadillo = Resources.res_campoAyuda.doc_documento_solicitud_id_mediosolicitud
        bus_equipo.textoBocadillo = Resources.res_campoAyuda.doc_documento_solicitud_id_equipo
        bus_sucursal.textoBocadillo = Resources.res_campoAyuda.doc_documento_solicitud_id_sucursal
        bus_zona.textoBocadillo = Resources.res_campoAyuda.doc_documento_solicitud_id_zona
        fec_fecha_fh.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fecha_fh
        fec_fechasugerida_ff.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fechasugerida_fh
        txt_email.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_email & "')"
        txt_email.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_email & "')"
        txt_email.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_email.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_fax.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_fax & "')"
        txt_fax.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_fax & "')"
        txt_fax.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_fax.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_telefono.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_telefono & "')"
        txt_telefono.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_telefono & "')"
        txt_telefono.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_telefono.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_solicitante.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_solicitante & "')"
        txt_solicitante.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_solicitante & "')"
        txt_solicitante.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_solicitante.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"

        txt_notas.TextoBocadillo = Resources.res_campoAyuda.doc_documento_solicitud_motivoservicio
        fec_fechaCierre_ff.TextoBocadillo = Resources.res_campoAyuda.doc_documento_fechacierre_ff

        rbl_solucionTelefonica.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_soluciontelefonica & "')"
        rbl_solucionTelefonica.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_soluciontelefonica & "')"
        ' While the pointer is over the radio list, document.onmousedown is cleared, so a click on
        ' an option does not run ocultar_bocadillo. Leaving the list restores that handler.
        rbl_solucionTelefonica.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_solucionTelefonica.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        txt_documento_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_codigo & "')"
        txt_documento_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_codigo & "')"
        txt_documento_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_documento_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        bus_subtipoDocumento.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_subtipodocumento
        bus_tercero_cliente.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_tercero_cliente
        bus_tercero_proveedor.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_tercero_proveedor
        bus_prioridadDocumento.textoBocadillo = Resources.res_campoAyuda.doc_documento_id_prioridaddocumento
        txt_documento_numero.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_numero & "')"
        txt_documento_numero.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_documento_numero & "')"
        txt_documento_numero.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_documento_numero.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_prefijo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_prefijo & "')"
        txt_prefijo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_prefijo & "')"
        txt_prefijo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_prefijo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_cargo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_cargo & "')"
        txt_cargo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_cargo & "')"
        txt_cargo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_cargo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_direccion.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_direccion & "')"
        txt_direccion.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.doc_documento_solicitud_direccion & "')"
        txt_direccion.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_direccion.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        ' These two texts are looked up by resource file and key name through
        ' f_str_textoDesdeArchivoRecurso instead of the typed Resources class.
        tax_taxonomia.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "taxonomia")
        bus_UsuarioAsignado.textoBocadillo = f_str_textoDesdeArchivoRecurso("res_campoAyuda", "doc_documento_usuarioAsignado")
    End Sub

    ''' <summary>
    ''' Reverses establecerToolTipAyuda. For text boxes it empties only the onclick and onfocus
    ''' handlers, so the onblur and onkeypress handlers stay in place and still run ocultar on
    ''' tbl_bocadillo.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        bus_departamentoSolicitud.textoBocadillo = ""
        bus_medioSolicitud.textoBocadillo = ""
        bus_equipo.textoBocadillo = ""
        bus_sucursal.textoBocadillo = ""
        bus_zona.textoBocadillo = ""
        fec_fecha_fh.TextoBocadillo = ""
        fec_fechasugerida_ff.TextoBocadillo = ""
        txt_email.Attributes("onclick") = ""
        txt_email.Attributes("onfocus") = ""
        txt_fax.Attributes("onclick") = ""
        txt_fax.Attributes("onfocus") = ""
        txt_telefono.Attributes("onclick") = ""
        txt_telefono.Attributes("onfocus") = ""
        txt_solicitante.Attributes("onclick") = ""
        txt_solicitante.Attributes("onfocus") = ""
        txt_notas.TextoBocadillo = ""
        bus_UsuarioAsignado.textoBocadillo = ""
        fec_fechaCierre_ff.TextoBocadillo = ""
        rbl_solucionTelefonica.Attributes("onclick") = ""
        rbl_solucionTelefonica.Attributes("onfocus") = ""
        txt_documento_codigo.Attributes("onclick") = ""
        txt_documento_codigo.Attributes("onfocus") = ""
        bus_subtipoDocumento.textoBocadillo = ""
        bus_UsuarioAsignado.textoBocadillo = ""
        bus_tercero_cliente.textoBocadillo = ""
        bus_tercero_proveedor.textoBocadillo = ""
        bus_prioridadDocumento.textoBocadillo = ""
        txt_documento_numero.Attributes("onclick") = ""
        txt_documento_numero.Attributes("onfocus") = ""
        txt_prefijo.Attributes("onclick") = ""
        txt_prefijo.Attributes("onfocus") = ""
        txt_cargo.Attributes("onclick") = ""
        txt_cargo.Attributes("onfocus") = ""
        txt_direccion.Attributes("onclick") = ""
        txt_direccion.Attributes("onfocus") = ""
        tax_taxonomia.textoBocadillo = ""
    End Sub
#End Region


    ''' <summary>
    ''' Search mode: it sets the "from" and "to" labels and shows the second input of each number or
    ''' date range. It also unlocks the fields that s_ocultarControlesBusqueda locks: the closing
    ''' and deadline dates, prefix, number and telephone-solution list.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()
        lbl_documento_numero_busDesde.Text = Resources.res_controles.desde
        lbl_documento_numero_busA.Text = Resources.res_controles.a
        txt_documento_numero_bus.Visible = True

        lbl_fecha_fh_busDesde.Text = Resources.res_controles.desde
        lbl_fecha_fh_busA.Text = Resources.res_controles.a
        lbl_fecha_fh_busDesde.Visible = True
        lbl_fecha_fh_busA.Visible = True
        fec_fecha_fh_bus.Visible = True

        lbl_fechasugerida_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fechasugerida_ff_busA.Text = Resources.res_controles.a
        lbl_fechasugerida_ff_busDesde.Visible = True
        lbl_fechasugerida_ff_busA.Visible = True
        fec_fechasugerida_ff_bus.Visible = True

        lbl_fechaCierre_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fechaCierre_ff_busA.Text = Resources.res_controles.a
        lbl_fechaCierre_ff_busDesde.Visible = True
        lbl_fechaCierre_ff_busA.Visible = True
        fec_fechaCierre_ff_bus.Visible = True
        fec_fecha_fh.a_bol_deshabilitar = False
        fec_fechaCierre_ff.a_bol_deshabilitar = False
        fec_fechaLimite_fh.a_bol_deshabilitar = False
        txt_prefijo.ReadOnly = False
        rbl_solucionTelefonica.Enabled = True
        txt_documento_numero.ReadOnly = False

        fec_fechaLimite_fh.a_bol_deshabilitar = False
        ' The prefix box is locked in two ways in s_ocultarControlesBusqueda, through ReadOnly and
        ' through a raw readonly attribute. Both must be undone here, because setting ReadOnly to
        ' False does not remove an attribute added through Attributes.
        txt_prefijo.Attributes.Remove("readonly")

        lbl_fechaLimite_fh_busDesde.Text = Resources.res_controles.desde
        lbl_fechaLimite_fh_busA.Text = Resources.res_controles.a
        lbl_fechaLimite_fh_busDesde.Visible = True
        lbl_fechaLimite_fh_busA.Visible = True
        fec_fechaLimite_fh_bus.Visible = True
        fec_fechaLimite_fh.a_bol_deshabilitar = False
    End Sub

    ''' <summary>
    ''' Edit mode: it hides every range input. Only the document-number labels have their text
    ''' cleared; the date labels are just hidden. It then locks the closing date, deadline, prefix,
    ''' number and telephone-solution list.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()
        txt_documento_numero_bus.Visible = False
        lbl_documento_numero_busDesde.Text = ""
        lbl_documento_numero_busA.Text = ""

        lbl_fecha_fh_busDesde.Visible = False
        lbl_fecha_fh_busA.Visible = False
        fec_fecha_fh_bus.Visible = False


        lbl_fechasugerida_ff_busDesde.Visible = False
        lbl_fechasugerida_ff_busA.Visible = False

        lbl_fechaLimite_fh_busA.Visible = False
        fec_fechaLimite_fh_bus.Visible = False
        lbl_fechaLimite_fh_busDesde.Visible = False

        fec_fechasugerida_ff_bus.Visible = False
        lbl_fechaCierre_ff_busDesde.Visible = False
        lbl_fechaCierre_ff_busA.Visible = False
        fec_fechaCierre_ff_bus.Visible = False
        fec_fechaCierre_ff.a_bol_deshabilitar = True
        fec_fechaLimite_fh.a_bol_deshabilitar = True
        txt_prefijo.ReadOnly = True
        rbl_solucionTelefonica.Enabled = False
        ' Mirrors the Attributes.Remove call in s_mostrarControlesBusqueda. The two methods must
        ' stay paired for the prefix box to unlock.
        txt_prefijo.Attributes.Add("readonly", "readonly")
        txt_documento_numero.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Llena los controles con la informacion de tercero.
    ''' </summary>
    ''' <param name="p_obj">
    ''' Objeto con la informacion a llenar.
    ''' </param>
    Public Sub s_llenarcontroles(ByVal p_obj As ter_tercero)

        Dim l_dtt_terceroContactos As DataTable
        Dim l_obj_ter_tercero As ter_tercero = p_obj
        ' The subtype comes from the selected subtype lookup and the current user. When its
        ' a_bol_cargarSolicitante is True, the requester name and email are not taken from the
        ' client record.
        Dim l_obj_documentoTipo As doc_subtipoDocumento = New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, f_int_usuarioActual())


        ' Requester and email are overwritten even when the client values are empty, unlike the
        ' branch and equipment overloads, which check for empty strings first. Fax, address,
        ' telephone and zone are always overwritten.
        If Not l_obj_documentoTipo.a_bol_cargarSolicitante Then
            txt_solicitante.Text = l_obj_ter_tercero.a_str_contacto
            txt_email.Text = l_obj_ter_tercero.a_str_email

        End If
        txt_fax.Text = l_obj_ter_tercero.a_str_fax
        txt_direccion.Texto = l_obj_ter_tercero.a_str_direccion
        txt_telefono.Text = l_obj_ter_tercero.a_str_telefono
        bus_zona.ValorSeleccionado = p_obj.a_int_id_zona
        l_obj_ter_tercero = Nothing
        'cuando un tercero no tiene sucursales, el contacto se carga en la
        'el tercero no en la sucursal
        If txt_solicitante.Text = "" Then


            ' Fallback when the requester is still empty. It reads contacts of the client
            ' currently in bus_tercero_cliente, not p_obj, whose user has profile 3 or whose user
            ' id is 0, and uses only the first row. This block also writes name and email, so the
            ' subtype flag does not protect them here.
            l_dtt_terceroContactos = ter_contacto.f_dttter_contactos("(seg_usuario_id_perfil=3 or id_usuario=0) and id_tercero=" & bus_tercero_cliente.ValorSeleccionado, "", "", _
                                                f_str_empresaActual("ter_contacto"))

            'para llenar los datos de la sucursal sino se ha cargado de la empresa
            If l_dtt_terceroContactos.Rows.Count > 0 Then
                ' For each column, a DBNull value becomes "" and any other value is assigned
                ' through late-bound conversion. Example: contacto is DBNull and telefono is
                ' "555", so the requester box becomes "" and the telephone box becomes "555". Fax
                ' and address from the client record are replaced by the contact row's values.
                txt_solicitante.Text = IIf(samm_logica.Miscelanea.f_bol_esDBNULL(l_dtt_terceroContactos.Rows(0).Item("contacto").GetType), "", l_dtt_terceroContactos.Rows(0).Item("contacto"))
                txt_direccion.Texto = IIf(samm_logica.Miscelanea.f_bol_esDBNULL(l_dtt_terceroContactos.Rows(0).Item("direccion").GetType), "", l_dtt_terceroContactos.Rows(0).Item("direccion"))
                txt_telefono.Text = IIf(samm_logica.Miscelanea.f_bol_esDBNULL(l_dtt_terceroContactos.Rows(0).Item("telefono").GetType), "", l_dtt_terceroContactos.Rows(0).Item("telefono"))
                txt_fax.Text = IIf(samm_logica.Miscelanea.f_bol_esDBNULL(l_dtt_terceroContactos.Rows(0).Item("fax").GetType), "", l_dtt_terceroContactos.Rows(0).Item("fax"))
                txt_email.Text = IIf(samm_logica.Miscelanea.f_bol_esDBNULL(l_dtt_terceroContactos.Rows(0).Item("email").GetType), "", l_dtt_terceroContactos.Rows(0).Item("email"))
                txt_cargo.Text = IIf(samm_logica.Miscelanea.f_bol_esDBNULL(l_dtt_terceroContactos.Rows(0).Item("cargo").GetType), "", l_dtt_terceroContactos.Rows(0).Item("cargo"))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Llena los controles con la informacion de la sucursal.
    ''' </summary>
    ''' <param name="p_obj">
    ''' Objeto con la informacion a llenar.
    ''' </param>
    Public Sub s_llenarcontroles(ByVal p_obj As ter_sucursal)
        ' Branch data overlays earlier values: each field changes only when the branch has a
        ' non-empty value, or a zone id above 0. Client data loaded before therefore survives
        ' where the branch lacks data.
        Dim l_obj_ter_sucursal As ter_sucursal = p_obj
        ' Selecting the branch's owner in the client lookup keeps client and branch consistent. It
        ' does not rebind the lookups; s_bus_tercero does that.
        bus_tercero_cliente.ValorSeleccionado = p_obj.a_int_id_tercero
        Dim l_obj_documentoTipo As doc_subtipoDocumento = New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, f_int_usuarioActual())
        If Not l_obj_documentoTipo.a_bol_cargarSolicitante Then
            If l_obj_ter_sucursal.a_str_contacto <> "" Then
                txt_solicitante.Text = l_obj_ter_sucursal.a_str_contacto
            End If
            If l_obj_ter_sucursal.a_str_Email <> "" Then
                txt_email.Text = l_obj_ter_sucursal.a_str_Email
            End If
        End If


        If l_obj_ter_sucursal.a_str_Fax <> "" Then
            txt_fax.Text = l_obj_ter_sucursal.a_str_Fax
        End If

        If l_obj_ter_sucursal.a_str_Direccion <> "" Then
            txt_direccion.Texto = l_obj_ter_sucursal.a_str_Direccion
        End If
        If l_obj_ter_sucursal.a_str_telefono <> "" Then
            txt_telefono.Text = l_obj_ter_sucursal.a_str_telefono
        End If
        If l_obj_ter_sucursal.a_int_id_zona > 0 Then
            bus_zona.ValorSeleccionado = p_obj.a_int_id_zona
        End If
        ' A state id above 1 counts as blocked. The label shows the resource prefix followed by
        ' that state's name, e.g. state 2 gives the prefix plus the name of state 2. A state of 1
        ' or less hides the label.
        If l_obj_ter_sucursal.a_int_id_estadoTercero > 1 Then
            lbl_sucursalBloqueado.Visible = True
            lbl_sucursalBloqueado.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "sucursalBloqueado") & (New ter_estadoTercero(l_obj_ter_sucursal.a_int_id_estadoTercero)).a_str_estadoTercero
        Else
            lbl_sucursalBloqueado.Visible = False
        End If
        l_obj_ter_sucursal = Nothing
    End Sub
    ''' <summary>
    ''' Llena los controles con la informacion del equipo.
    ''' </summary>
    ''' <param name="p_obj">
    ''' Objeto con la informacion a llenar.
    ''' </param>
    Public Sub s_llenarcontroles(ByVal p_obj As equ_equipo)
        ' A value above 0 means the current user is tied to a client. It is used by the requester
        ' rule further down.
        Dim l_int_terceroActual As Integer = samm_logica.Perfil.f_int_terceroAutenticado(f_int_usuarioActual, f_str_empresaActual)
        Dim l_obj_equEquipo As equ_equipo = p_obj
        Dim l_obj_documentoTipo As doc_subtipoDocumento = New doc_subtipoDocumento(bus_subtipoDocumento.ValorSeleccionado, f_int_usuarioActual())


        If Not l_obj_documentoTipo.a_bol_cargarSolicitante Then
            If l_obj_equEquipo.a_str_nombreContacto <> "" Then
                txt_solicitante.Text = l_obj_equEquipo.a_str_nombreContacto
            End If
        End If
        ' -1 is the lookup's empty value. Branch and client are taken from the equipment only when
        ' none is chosen yet, so an explicit choice is never replaced.
        If bus_sucursal.ValorSeleccionado = -1 Then
            bus_sucursal.ValorSeleccionado = l_obj_equEquipo.a_int_id_sucursal
        End If
        If bus_tercero_cliente.ValorSeleccionado = -1 Then
            bus_tercero_cliente.ValorSeleccionado = l_obj_equEquipo.a_int_id_tercero
        End If
        If l_obj_equEquipo.a_str_telefonoContacto <> "" Then
            txt_telefono.Text = l_obj_equEquipo.a_str_telefonoContacto
        End If
        'cuando se usa privilegio de usuario final, el customer engineer debe llenar los datos del solicitante con el contacto del equipo.
        If l_obj_equEquipo.a_str_nombreContacto <> "" And l_int_terceroActual > 0 And txt_solicitante.Text = "" Then
            ' Covers the case where the subtype flag skipped the first assignment above. For a
            ' user tied to a client, an empty requester is still filled with the equipment
            ' contact.
            txt_solicitante.Text = l_obj_equEquipo.a_str_nombreContacto
        End If
        If l_obj_equEquipo.a_int_id_zona > 0 Then
            bus_zona.ValorSeleccionado = l_obj_equEquipo.a_int_id_zona
        End If
        If l_obj_equEquipo.a_str_ubicacion <> "" Then
            txt_direccion.Texto = l_obj_equEquipo.a_str_ubicacion
        End If
        ' The provider lookup is always replaced by the service third party that
        ' samm_logica.Equipo works out for this equipment, whatever was chosen before.
        bus_tercero_proveedor.ValorSeleccionado = samm_logica.Equipo.f_int_terceroServicio(p_obj)

        l_obj_equEquipo = Nothing
    End Sub
    ''' <summary>
    ''' Llena los controles con la informacion del contacto.
    ''' </summary>
    ''' <param name="p_obj">
    ''' Objeto con la informacion a llenar.
    ''' </param>
    Public Sub s_llenarcontroles(ByVal p_obj As ter_contacto)
        ' A chosen contact replaces all six fields at once, cargo and empty values included, and
        ' ignores the subtype flag. Calling it last makes the contact's data win.
        Dim l_obj_terContacto As ter_contacto = p_obj


        txt_direccion.Texto = l_obj_terContacto.a_str_Direccion
        txt_telefono.Text = l_obj_terContacto.a_str_telefono
        txt_solicitante.Text = l_obj_terContacto.a_str_contacto
        txt_fax.Text = l_obj_terContacto.a_str_Fax
        txt_email.Text = l_obj_terContacto.a_str_Email
        txt_cargo.Text = l_obj_terContacto.a_str_cargo
        l_obj_terContacto = Nothing

    End Sub

    ''' <summary>
    ''' Walks up the branch tree from the selected branch, one query per level, following
    ''' id_sucursal until it reaches 0. It builds a "/"-separated path of branch names into
    ''' lbl_patch. Each id visited must exist in ter_sucursal, because Rows(0) is read without a
    ''' check, and the chain must end at a row whose parent is 0.
    ''' </summary>
    Public Sub consulta_padres()

        Dim l_dtt_sucursales As DataTable
        lbl_patch.Text = ""
        Dim primer_int As Int32 = bus_sucursal.ValorSeleccionado
        Dim segundo_int As String = ""

        Do While (primer_int > 0)
            l_dtt_sucursales = tablas.f_dtt_ejecutarcomando("select * from ter_sucursal where id=" & primer_int & "")
            ' Trace: branch 7 "B" has parent 3, and branch 3 "A" has parent 0. Pass one takes the
            ' block below and sets the path to "/B" and the id to 3. Pass two comes here, prepends
            ' "/A" to give "/A/B", writes the label and sets the id to 0. If the selected branch
            ' is itself a root, the path is still empty here and the label stays "".
            If l_dtt_sucursales.Rows(0).Item("id_sucursal") = 0 Then

                If segundo_int = "" Then
                    primer_int = 0
                    lbl_patch.Text = ""
                Else
                    If segundo_int = "" Then
                        segundo_int = l_dtt_sucursales.Rows(0).Item("sucursal") & segundo_int
                    Else
                        segundo_int = "/" & l_dtt_sucursales.Rows(0).Item("sucursal") & segundo_int
                    End If
                    lbl_patch.Text = segundo_int
                    primer_int = l_dtt_sucursales.Rows(0).Item("id_sucursal")
                End If
            End If

            ' A branch that has a parent adds "/name" in front of the path and moves to the
            ' parent. Both branches of the inner If build the same text.
            If l_dtt_sucursales.Rows(0).Item("id_sucursal") > 0 Then

                If segundo_int = "" Then
                    segundo_int = "/" & l_dtt_sucursales.Rows(0).Item("sucursal") & segundo_int

                Else
                    segundo_int = "/" & l_dtt_sucursales.Rows(0).Item("sucursal") & segundo_int

                End If
                primer_int = l_dtt_sucursales.Rows(0).Item("id_sucursal")
            End If
        Loop

    End Sub



    ''' <summary>
    ''' Si se selecciono un tercero diferente cargue las respectivas sucursales y equipos del tercero
    ''' Si se selecciono un tercero y una sucursal cargue los respectivos equipos de la sucursal
    ''' </summary>
    Public Sub s_bus_tercero(ByVal p_bol_llenarControles As Boolean)
        ' Clears the branch path and reloads the selected client so its state can be shown.
        ' l_obj_tercero is reused at the end for filling the fields.
        lbl_patch.Text = ""
        'capturar estado del tercero seleccionado
        Dim l_obj_tercero As New ter_tercero(bus_tercero_cliente.ValorSeleccionado)
        If l_obj_tercero.a_int_id_estadoTercero > 1 Then
            lbl_clienteBloqueado.Visible = True
            lbl_clienteBloqueado.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "clienteBloqueado") & (New ter_estadoTercero(l_obj_tercero.a_int_id_estadoTercero)).a_str_estadoTercero
        Else
            lbl_clienteBloqueado.Visible = False
        End If


        ' Builds the query-string parameters for the lookup popups. Example: client 12 and branch
        ' 5 give the equipment lookup "&ter=12&suc=5&sol=1" and the contacts lookup
        ' "&ter=12&suc=5". The branch lookup only ever gets "&ter=12". With no client chosen, the
        ' empty value (-1) is still sent as ter.
        If bus_sucursal.ValorSeleccionado > 0 Then
            bus_equipo.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado & "&suc=" & bus_sucursal.ValorSeleccionado & "&sol=1"
            busContactos.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado & "&suc=" & bus_sucursal.ValorSeleccionado

            bus_sucursal.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado

        Else
            bus_equipo.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado & "&sol=1"
            bus_sucursal.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado
            busContactos.a_str_parametros = "&ter=" & bus_tercero_cliente.ValorSeleccionado
        End If


        If bus_tercero_cliente.ValorSeleccionado > 0 Then


            Dim l_int_terceroAutenticado As Integer = samm_logica.Perfil.f_int_terceroAutenticado(f_int_usuarioActual, f_str_empresaActual)
            Dim l_bol_usuarioHijo = samm_logica.Aplicacion.f_bol_usuarioHijo(f_int_usuarioActual())
            ' Child users get their contact filter from s_filtroContacto. Other users see only the
            ' selected client's contacts.
            If l_bol_usuarioHijo Then
                s_filtroContacto("")
            Else
                busContactos.a_str_filtroTemporal = "id_tercero=" & bus_tercero_cliente.ValorSeleccionado
            End If

            bus_equipo.a_str_filtroTemporal = "id_tercero=" & bus_tercero_cliente.ValorSeleccionado

            'seleccione un tercero diferente.
            bus_sucursal.a_str_filtroTemporal = "id_tercero=" & bus_tercero_cliente.ValorSeleccionado
            ' Both recursive flags are set so the branch lookup can show the client's whole branch
            ' tree.
            bus_sucursal.a_bol_recursivoTodoelArbol = True
            bus_sucursal.a_bol_recursivArbol = True
            ' The client's branches are read ordered by id. Only when there is exactly one is it
            ' auto-selected, with its blocked state shown. With zero or several branches, the
            ' current branch selection and label are left as they were.
            Dim l_dtt_terceroSucursales As DataTable = ter_sucursal.f_dttter_sucursales("id_tercero=" & bus_tercero_cliente.ValorSeleccionado, "", "id", f_str_empresaActual("ter_tercero"))
            'se selcciono un tercero con una sola sucursal
            If l_dtt_terceroSucursales.Rows.Count = 1 Then
                bus_sucursal.ValorSeleccionado() = l_dtt_terceroSucursales.Rows(0).Item("id")
                Dim l_obj_sucursal As ter_sucursal = New ter_sucursal(bus_sucursal.ValorSeleccionado)
                'capturar estado de la sucursal seleccionada
                If l_obj_sucursal.a_int_id_estadoTercero > 1 Then
                    lbl_sucursalBloqueado.Visible = True
                    lbl_sucursalBloqueado.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "sucursalBloqueado") & (New ter_estadoTercero(l_obj_sucursal.a_int_id_estadoTercero)).a_str_estadoTercero
                Else
                    lbl_sucursalBloqueado.Visible = False
                End If
            End If

        Else


            'cuando se usa privilegio de usuario final, el customer engineer debe llenar los equipos con los equipos de la empresa generadora de la solicitud.
            Dim l_bol_usuarioHijo = samm_logica.Aplicacion.f_bol_usuarioHijo(f_int_usuarioActual())
            If l_bol_usuarioHijo Then
                s_filtroContacto("")
            Else
                busContactos.a_str_filtroTemporal = ""
            End If
            ' With no client, the equipment and branch filters are emptied, so those lookups are
            ' no longer limited to one client.
            bus_equipo.a_str_filtroTemporal = ""

            'No ha escogido ningun tercero diferente.
            bus_sucursal.a_str_filtroTemporal = ""
            lbl_patch.Text = ""
            bus_sucursal.a_bol_recursivoTodoelArbol = False
        End If

        ' Rebinding must come after every parameter and filter assignment above, or the lookups
        ' would show the previous client's rows.
        bus_sucursal.s_enlazar()
        bus_equipo.s_enlazar()
        busContactos.s_enlazar()
        ' Fields are filled only when the caller asks and the form is new, so an existing document
        ' is never overwritten. This runs after any auto-selection of a lone branch. The client
        ' overload's fallback query therefore reads the client now in the lookup.
        If p_bol_llenarControles And a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.nuevo Then
            s_llenarcontroles(l_obj_tercero)
        End If
    End Sub

End Class
