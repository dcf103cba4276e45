Option Strict On
Option Explicit On


Partial Public Class controles_seg_equ_prestamo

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
    '''Control lbl_prestamo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_prestamo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_prestamo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_prestamo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control rfv_prestamo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents rfv_prestamo As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Control lbl_prestamo_codigo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_prestamo_codigo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_prestamo_codigo.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_prestamo_codigo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control lbl_id_usuario_entrego.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_id_usuario_entrego As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control bus_usuario_entrego.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents bus_usuario_entrego As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''Control lbl_fechaPrestamo_ff.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaPrestamo_ff As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaPrestamo_ff_busDesde.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaPrestamo_ff_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control lbl_fechaPrestamo_ff_busA.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_fechaPrestamo_ff_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control fec_fechaPrestamo_ff.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaPrestamo_ff As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''Control fec_fechaPrestamo_ff_bus.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents fec_fechaPrestamo_ff_bus As Global.samm_controles.controles_general_fechaAvanzada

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
    '''Control lbl_notas.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents lbl_notas As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control txt_notas.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents txt_notas As Global.samm_controles.controles_general_textoAvanzado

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
    '''Control ValidationSummary1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary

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
