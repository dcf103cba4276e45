Option Strict On
Option Explicit On


Partial Public Class controles_seg_cat_detalleRepuesto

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
    '''lbl_detalleRepuesto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_detalleRepuesto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_detalleRepuesto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_detalleRepuesto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rfv_detalleRepuesto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_detalleRepuesto As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''lbl_detalleRepuesto_codigo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_detalleRepuesto_codigo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_detalleRepuesto_codigo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_detalleRepuesto_codigo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_id_catalogo_repuesto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_id_catalogo_repuesto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''bus_catalogo_repuesto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bus_catalogo_repuesto As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''lbl_id_catalogo_repuesto_hijo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_id_catalogo_repuesto_hijo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''bus_catalogo_repuesto_hijo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bus_catalogo_repuesto_hijo As Global.samm_controles.controles_busquedaAvanzada

    '''<summary>
    '''lbl_cantidad control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_cantidad As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_cantidad_busDesde control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_cantidad_busDesde As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_cantidad_busA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_cantidad_busA As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txt_cantidad control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_cantidad As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txt_cantidad_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_cantidad_bus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rfv_cantidad control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rfv_cantidad As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ftb_cantidad control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_cantidad As Global.AjaxControlToolkit.FilteredTextBoxExtender

    '''<summary>
    '''ftb_cantidad_bus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ftb_cantidad_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender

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
