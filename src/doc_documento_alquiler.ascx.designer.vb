Partial Public Class controles_doc_documento_alquiler

    '''<summary>
    '''Control ToggleButtonExtender1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender

    '''<summary>
    '''Control lbl_estadoFormulario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control chb_ayudaCampo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Control txt_prefijo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_prefijo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control lbl_separador.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_separador As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_alquiler_numero_busDesde.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_alquiler_numero_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_alquiler_numero_busA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_alquiler_numero_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_alquiler_numero.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_alquiler_numero As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control ftb_alquiler_numero.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ftb_alquiler_numero As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control txt_alquiler_numero_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_alquiler_numero_bus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control ftb_alquiler_numero_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ftb_alquiler_numero_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''Control lbl_id_subtipoDocumento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_id_subtipoDocumento As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_subtipoDocumento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_subtipoDocumento As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control lbl_fecha_fh.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fecha_fh As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fecha_fh_busDesde.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fecha_fh_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fecha_fh_busA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fecha_fh_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control fec_fecha_fhCopia.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fecha_fhCopia As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control fec_fecha_fh.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fecha_fh As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control fec_fecha_fh_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fecha_fh_bus As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control lbl_id_prioridadDocumento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_id_prioridadDocumento As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_prioridadDocumento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_prioridadDocumento As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control lbl_fechaLimite_fh.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaLimite_fh As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaLimite_fh_busDesde.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaLimite_fh_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaLimite_fh_busA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaLimite_fh_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control fec_fechaLimite_fh.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaLimite_fh As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control fec_fechaLimite_fh_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaLimite_fh_bus As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control lbl_alquiler.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_alquiler As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_alquiler.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_alquiler As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control rfv_alquiler.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents rfv_alquiler As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control lbl_alquiler_codigo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_alquiler_codigo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_alquiler_codigo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_alquiler_codigo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control rfv_alquiler_codigo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents rfv_alquiler_codigo As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control lbl_id_tercero.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_id_tercero As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_tercero.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_tercero As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control lbl_fechaCompromiso_ff.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaCompromiso_ff As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaCompromiso_ff_busDesde.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaCompromiso_ff_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaCompromiso_ff_busA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaCompromiso_ff_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control fec_fechaCompromiso_ff.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaCompromiso_ff As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control fec_fechaCompromiso_ff_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaCompromiso_ff_bus As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control lbl_fechaFin_ff.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaFin_ff As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaFin_ff_busDesde.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaFin_ff_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaFin_ff_busA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaFin_ff_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control fec_fechaFin_ff.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaFin_ff As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control fec_fechaFin_ff_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaFin_ff_bus As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control lbl_id_documento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_id_documento As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_documento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_documento As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control tr_documento.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents tr_documento As Global.System.Web.UI.HtmlControls.HtmlTableRow

    '''<summary>
    '''Control lbl_mesVencido.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_mesVencido As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control drp_mesVencido.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents drp_mesVencido As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Control rfv_mesVencido.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents rfv_mesVencido As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control lbl_observaciones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_observaciones As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_observaciones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_observaciones As Global.samm_controles.controles_general_textoAvanzado

    '''<summary>
    '''Control lbl_estados.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_estados As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_estados.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_estados As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control lbl_usuarioAsignado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_usuarioAsignado As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_usuarioAsignado.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_usuarioAsignado As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control lbl_men.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_men As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control vlsFormulario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary

    '''<summary>
    '''Control lbl_mensaje.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_mensaje As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control imbGuardar.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents imbGuardar As Global.controles.BotonImagen

    '''<summary>
    '''Control pan_formulario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Control hddEstadoFormulario.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''Control Bocadillo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo
End Class
