Partial Public Class controles_seg_gas_gasto

    '''<summary>
    '''ToggleButtonExtender1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender

    '''<summary>
    '''lbl_estadoFormulario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chb_ayudaCampo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lbl_numero control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_numero As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_numero_busDesde control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_numero_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_numero_busA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_numero_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_numero control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_numero As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txt_numero_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_numero_bus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rfv_numero control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_numero As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ftb_numero control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_numero As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''ftb_numero_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_numero_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''lbl_id_tipogasto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_id_tipogasto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''bus_tipogasto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bus_tipogasto As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''lbl_gasto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_gasto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_gasto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_gasto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rfv_gasto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_gasto As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lbl_gasto_codigo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_gasto_codigo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_gasto_codigo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_gasto_codigo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_fecha_ff control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_fecha_ff As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_fecha_ff_busDesde control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_fecha_ff_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_fecha_ff_busA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_fecha_ff_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''fec_fecha_ff control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fec_fecha_ff As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''fec_fecha_ff_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fec_fecha_ff_bus As Global.samm_controles.controles_general_fechaAvanzada

    '''<summary>
    '''lbl_valor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_valor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_valor_busDesde control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_valor_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_valor_busA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_valor_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_valor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_valor As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txt_valor_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_valor_bus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rfv_valor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_valor As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ftb_valor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_valor As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''ftb_valor_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_valor_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''lbl_dias control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_dias As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_dias_busDesde control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_dias_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_dias_busA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_dias_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_dias control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_dias As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txt_dias_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_dias_bus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rfv_dias control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_dias As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ftb_dias control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_dias As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''ftb_dias_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_dias_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''lbl_consignado control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_consignado As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''rbl_consignado control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rbl_consignado As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''rfv_consignado control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_consignado As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lbl_concepto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_concepto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_concepto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_concepto As Global.samm_controles.controles_general_textoAvanzado

    '''<summary>
    '''lbl_id_usuario_aprobo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_id_usuario_aprobo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''bus_usuario_aprobo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bus_usuario_aprobo As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''lbl_id_usuario_solicitante control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_id_usuario_solicitante As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''bus_usuario_solicitante control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bus_usuario_solicitante As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''lbl_estados control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_estados As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''bus_estados control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bus_estados As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''vlsFormulario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary

    '''<summary>
    '''imbGuardar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imbGuardar As Global.controles.BotonImagen

    '''<summary>
    '''pan_formulario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''hddEstadoFormulario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField

    '''<summary>
    '''Bocadillo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo
End Class
