' Applies per-column "required" settings to the document-request form. One settings table is
' loaded once; for each form field, the row whose columna matches is found through a filtered
' DataView, and its requerido value decides how the field is shown and checked. Required fields
' get the "lblobligatorio" label style and enforcement switched on, others get "lbl" and
' enforcement switched off, so a later call can flip fields either way. Enforcement uses a
' RequiredFieldValidator's visibility, an a_bln_obligatorio flag on the field control, or, for the
' last field, the label style alone.
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.UI
Imports samm_web
Imports samm_formularioCtr

Partial Class controles_seg_doc_documento_solicitud
    Inherits formularioASCX

 Private Sub camposRequeridosObligatorios()
        ' The table is read once and each block below filters it by a columna name. It must hold a
        ' row for every name used here, because Rows(0) is read without a count check and a
        ' missing name throws IndexOutOfRangeException. If a name has several rows, only the first
        ' one after filtering decides.
        Dim dtt_columnas As DataTable = camposRequeridosSol.f_dtt_document(1)
        lbl_fax.CssClass = "lblobligatorio"
        ' A DataView with a RowFilter and an empty sort keeps the table's row order, and ToTable
        ' copies the matching rows so Rows(0) can index them. For example, "columna = 'fax'" on a
        ' table with one fax row yields a one-row table.
        Dim dtv_columnas As New DataView(dtt_columnas, "columna = 'fax'", "", DataViewRowState.CurrentRows)
        ' requerido is compared to True through late binding, so it must hold a value convertible
        ' to Boolean. Anything that converts to True marks the field required, and every other
        ' value takes the Else branch.
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fax.CssClass = "lblobligatorio"
            ' In ASP.NET a validator that is not Visible is skipped during validation as well as
            ' not rendered, so toggling Visible alone turns the fax check on or off.
            rfv_fax.Visible = True
        Else
            lbl_fax.CssClass = "lbl"
            rfv_fax.Visible = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_usuario_asignado'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_usuarioAsignado.CssClass = "lblobligatorio"
            ' This field has no validator here; the requirement is handed to the control through
            ' a_bln_obligatorio. The bus_, txt_ and fec_ controls below follow the same pattern.
            bus_UsuarioAsignado.a_bln_obligatorio = True
        Else
            lbl_usuarioAsignado.CssClass = "lbl"
            bus_UsuarioAsignado.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'documento_codigo'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_documento_codigo.CssClass = "lblobligatorio"
            rfv_documento_codigo.Visible = True
        Else
            lbl_documento_codigo.CssClass = "lbl"
            rfv_documento_codigo.Visible = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'cargo'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_cargo.CssClass = "lblobligatorio"
            rfv_cargo.Visible = True
        Else
            lbl_cargo.CssClass = "lbl"
            rfv_cargo.Visible = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'direccion'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_direccion.CssClass = "lblobligatorio"
            txt_direccion.a_bln_obligatorio = True
        Else
            lbl_direccion.CssClass = "lbl"
            txt_direccion.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'telefono'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_telefono.CssClass = "lblobligatorio"
            rfv_telefono.Visible = True
            ' Unlike the other validators, the phone validator also has Enabled set together with
            ' Visible, so both properties agree in either state.
            rfv_telefono.Enabled = True
        Else
            lbl_telefono.CssClass = "lbl"
            rfv_telefono.Visible = False
            rfv_telefono.Enabled = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'email'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_email.CssClass = "lblobligatorio"
            rfv_email.Visible = True
        Else
            lbl_email.CssClass = "lbl"
            rfv_email.Visible = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'fecha_fh'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fecha_fh.CssClass = "lblobligatorio"
            fec_fecha_fh.a_bln_obligatorio = True
        Else
            lbl_fecha_fh.CssClass = "lbl"
            fec_fecha_fh.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'fechaLimite_fh'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fechaLimite_fh.CssClass = "lblobligatorio"
            fec_fechaLimite_fh.a_bln_obligatorio = True
        Else
            lbl_fechaLimite_fh.CssClass = "lbl"
            fec_fechaLimite_fh.a_bln_obligatorio = False
        End If

        ' The settings name fechaSugerida_fh drives controls whose names end in _ff. The pairing
        ' rests on this filter string, not on the control names.
        dtv_columnas = New DataView(dtt_columnas, "columna = 'fechaSugerida_fh'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_fechasugerida_ff.CssClass = "lblobligatorio"
            fec_fechasugerida_ff.a_bln_obligatorio = True
        Else
            lbl_fechasugerida_ff.CssClass = "lbl"
            fec_fechasugerida_ff.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_subtipoDocumento'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_subtipoDocumento.CssClass = "lblobligatorio"
            bus_subtipoDocumento.a_bln_obligatorio = True
        Else
            lbl_id_subtipoDocumento.CssClass = "lbl"
            bus_subtipoDocumento.a_bln_obligatorio = False
        End If

        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_departamentoSolicitud'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_departamentoSolicitud.CssClass = "lblobligatorio"
            bus_departamentoSolicitud.a_bln_obligatorio = True
        Else
            lbl_id_departamentoSolicitud.CssClass = "lbl"
            bus_departamentoSolicitud.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_tercero_cliente'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_tercero_cliente.CssClass = "lblobligatorio"
            bus_tercero_cliente.a_bln_obligatorio = True
        Else
            lbl_id_tercero_cliente.CssClass = "lbl"
            bus_tercero_cliente.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_sucursal'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_sucursal.CssClass = "lblobligatorio"
            bus_sucursal.a_bln_obligatorio = True
        Else
            lbl_id_sucursal.CssClass = "lbl"
            bus_sucursal.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_equipo'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_equipo.CssClass = "lblobligatorio"
            bus_equipo.a_bln_obligatorio = True
        Else
            lbl_id_equipo.CssClass = "lbl"
            bus_equipo.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_prioridadDocumento'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_prioridadDocumento.CssClass = "lblobligatorio"
            bus_prioridadDocumento.a_bln_obligatorio = True
        Else
            lbl_id_prioridadDocumento.CssClass = "lbl"
            bus_prioridadDocumento.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_zona'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_zona.CssClass = "lblobligatorio"
            bus_zona.a_bln_obligatorio = True
        Else
            lbl_id_zona.CssClass = "lbl"
            bus_zona.a_bln_obligatorio = False
        End If
        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_tercero_proveedor'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_tercero_proveedor.CssClass = "lblobligatorio"
            bus_tercero_proveedor.a_bln_obligatorio = True
        Else
            lbl_id_tercero_proveedor.CssClass = "lbl"
            bus_tercero_proveedor.a_bln_obligatorio = False
        End If

        ' Like fax and email, the requester field relies only on its validator's Visible state to
        ' decide whether an empty value fails validation.
        dtv_columnas = New DataView(dtt_columnas, "columna = 'solicitante'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_solicitante.CssClass = "lblobligatorio"
            rfv_solicitante.Visible = True
        Else
            lbl_solicitante.CssClass = "lbl"
            rfv_solicitante.Visible = False
        End If


        dtv_columnas = New DataView(dtt_columnas, "columna = 'id_medioSolicitud'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_id_medioSolicitud.CssClass = "lblobligatorio"
            bus_medioSolicitud.a_bln_obligatorio = True
        Else
            lbl_id_medioSolicitud.CssClass = "lbl"
            bus_medioSolicitud.a_bln_obligatorio = False
        End If


        ' The motivoServicio setting drives the notes label and text box, so renaming either side
        ' must keep this pairing.
        dtv_columnas = New DataView(dtt_columnas, "columna = 'motivoServicio'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            lbl_notas.CssClass = "lblobligatorio"
            txt_notas.a_bln_obligatorio = True
        Else
            lbl_notas.CssClass = "lbl"
            txt_notas.a_bln_obligatorio = False
        End If

        ' The phone-solution radio list only changes its CSS class; no validator or flag is set
        ' here. Marking it required changes its look, but nothing in this method enforces a
        ' choice.
        dtv_columnas = New DataView(dtt_columnas, "columna = 'solucionTelefonica'", "", DataViewRowState.CurrentRows)
        If dtv_columnas.ToTable().Rows(0).Item("requerido") = True Then
            rbl_solucionTelefonica.CssClass = "lblobligatorio"
        Else
            rbl_solucionTelefonica.CssClass = "lbl"
        End If
    End Sub

End Class
