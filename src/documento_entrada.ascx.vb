' Declares the server controls of a web user control form derived from samm_web.formularioASCX,
' along with one private string and an empty constructor. Each control field is Protected
' WithEvents, so ASP.NET sets it to the markup control whose ID matches its name, and a handler in
' any part of this partial class can attach to it with a Handles clause. No other logic is
' declared here.
Imports comportamiento.Log

Partial Public Class controles_seg_doc_documento_entrada : Inherits samm_web.formularioASCX
    ''' <summary>
    ''' WithEvents fields stay Nothing until the control tree is built from markup, so code must not
    ''' touch them in the constructor.
    ''' </summary>
    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents lbl_separador As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_documento_numero_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_documento_numero_busA As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' FilteredTextBoxExtender limits the characters a user can type into its target text box, but
    ''' only in the browser, so posted values can still hold other characters.
    ''' </summary>
    Protected WithEvents ftb_documento_numero As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents txt_documento_numero_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ftb_documento_numero_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_id_subtipoDocumento As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fecha_fh As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fecha_fh_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fecha_fh_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents fec_fecha_fhCopia As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_total_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_total_bus As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' A RequiredFieldValidator marks the page invalid when its target is empty or whitespace, and
    ''' a postback from a control that causes validation is stopped on the client.
    ''' </summary>
    Protected WithEvents rfv_total As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ftb_total As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_total_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_costo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_costo_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_costo_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_costo_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_costo As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ftb_costo As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_costo_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_rentabilidad As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_rentabilidad_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_rentabilidad_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_rentabilidad_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_rentabilidad As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ftb_rentabilidad As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_rentabilidad_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_trm As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_trm_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_trm_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_trm_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_trm As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ftb_trm As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents ftb_trm_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_id_moneda As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_id_estadoTipoDocumento As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_id_motivoestado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_esPorAjuste As Global.System.Web.UI.WebControls.Label
    Protected WithEvents rfv_esPorAjuste As Global.System.Web.UI.WebControls.RequiredFieldValidator
    ''' <summary>
    ''' Shows the error messages of every validator in its validation group that fails.
    ''' </summary>
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents imbGuardar As Global.controles.BotonImagen
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' A HiddenField keeps its Value across postbacks through the posted form rather than view
    ''' state.
    ''' </summary>
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo

    ' permisos 
    Private a_str_argumento As String = ""

    ''' <summary>
    ''' The parameterless constructor adds nothing, and the base formularioASCX constructor still
    ''' runs implicitly before it.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
