' Code-behind for an ASCX user control that serves as a record form. It declares typed references
' to the form's server controls, plus two private flags and an argument string. The fields come in
' groups per data field: a caption Label, an input control (TextBox, date or search control), and
' sometimes a validator, filter extender or a "_bus" input with "busDesde"/"busA" labels. Because
' every control field is Protected WithEvents, any Handles clause in this class can bind to that
' control's events. The page framework assigns the fields while it builds the control tree, and
' the constructor only initializes the plain fields.
Imports System.Data.SqlClient
Imports System.Guid
Imports AjaxControlToolkit
Imports capaDatos
Imports capaNegocios
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports samm_web

Partial Class controles_seg_doc_documento_solicitud
    Inherits formularioASCX

    ''' <summary>
    ''' ASP.NET sets each of these fields to the markup control whose ID matches the field name
    ''' while the control tree is built. A field with no matching control stays Nothing, so renaming
    ''' a field without renaming the control leaves it null at run time.
    ''' </summary>
    Protected WithEvents ToggleButtonExtender1 As Global.AjaxControlToolkit.ToggleButtonExtender
    Protected WithEvents lbl_estadoFormulario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents chb_ayudaCampo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents txt_prefijo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbl_separador As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_documento_numero_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_documento_numero_busA As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The record's number has two inputs: this editable box and txt_documento_numero_bus, each
    ''' paired with its own FilteredTextBoxExtender. Keep the pairs together when renaming.
    ''' </summary>
    Protected WithEvents txt_documento_numero As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' A FilteredTextBoxExtender restricts keystrokes on the client only. Text posted back can
    ''' still contain other characters, so parsing code must not rely on it.
    ''' </summary>
    Protected WithEvents ftb_documento_numero As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents txt_documento_numero_bus As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ftb_documento_numero_bus As Global.AjaxControlToolkit.FilteredTextBoxExtender
    Protected WithEvents lbl_id_subtipoDocumento As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_subtipoDocumento As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_documento_codigo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_documento_codigo As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' A RequiredFieldValidator takes part in Page.Validate. Its failure message is collected by
    ''' vlsFormulario, the ValidationSummary declared further down.
    ''' </summary>
    Protected WithEvents rfv_documento_codigo As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_fecha_fh As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fecha_fh_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fecha_fh_busA As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Three fechaAvanzada controls belong to the same date field: fec_fecha_fhCopia, fec_fecha_fh
    ''' and fec_fecha_fh_bus. Code that reads or writes the date must pick the intended one.
    ''' </summary>
    Protected WithEvents fec_fecha_fhCopia As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents fec_fecha_fh As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents fec_fecha_fh_bus As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_id_prioridadDocumento As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_prioridadDocumento As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_fechaLimite_fh As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaLimite_fh_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaLimite_fh_busA As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' fechaLimite, fechasugerida and fechaCierre each have a single editable control and a "_bus"
    ''' counterpart. Unlike fecha_fh, none of them has a Copia control.
    ''' </summary>
    Protected WithEvents fec_fechaLimite_fh As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents fec_fechaLimite_fh_bus As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_fechasugerida_ff As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechasugerida_ff_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechasugerida_ff_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents fec_fechasugerida_ff As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents fec_fechasugerida_ff_bus As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_fechaCierre_ff As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaCierre_ff_busDesde As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_fechaCierre_ff_busA As Global.System.Web.UI.WebControls.Label
    Protected WithEvents fec_fechaCierre_ff As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents fec_fechaCierre_ff_bus As Global.samm_controles.controles_general_fechaAvanzada
    Protected WithEvents lbl_id_tercero_cliente As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_tercero_cliente As Global.samm_controles.controles_busquedaAvanzada
    ''' <summary>
    ''' lbl_clienteBloqueado and lbl_sucursalBloqueado sit beside the client and branch search
    ''' controls. Each is a separate Label that must be set explicitly, since nothing binds it to
    ''' its search control.
    ''' </summary>
    Protected WithEvents lbl_clienteBloqueado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_id_sucursal As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_sucursal As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_patch As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_sucursalBloqueado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lbl_id_equipo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_equipo As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_horometro As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_horometro As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' HtmlTableRow fields expose whole table rows, so setting Visible on one hides every cell and
    ''' control inside that row together.
    ''' </summary>
    Protected WithEvents Tr1 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents lbl_taxonomia As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tax_taxonomia As Global.samm_controles.controles_general_taxonomia
    Protected WithEvents tr_taxonomia As Global.System.Web.UI.HtmlControls.HtmlTableRow
    ''' <summary>
    ''' eqOts has a control type declared without a Global-qualified namespace. Its name is resolved
    ''' through this file's Imports and the project's root namespace.
    ''' </summary>
    Protected WithEvents eqOts As controles_equ_equ_documentosCurso
    Protected WithEvents lbl_id_zona As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_zona As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_usuarioAsignado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_UsuarioAsignado As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_contacto As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' busContactos is the only multiple-selection search control. Every other bus_ field uses the
    ''' single-selection busquedaAvanzada type.
    ''' </summary>
    Protected WithEvents busContactos As Global.samm_controles.controles_general_busquedaAvanzadaMultiple
    Protected WithEvents lbl_solicitante As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_solicitante As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_solicitante As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_cargo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_cargo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_cargo As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_direccion As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_direccion As Global.samm_controles.controles_general_textoAvanzado
    Protected WithEvents lbl_telefono As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_telefono As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_telefono As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_fax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_fax As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_fax As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_email As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_email As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents rfv_email As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lbl_id_departamentoSolicitud As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_departamentoSolicitud As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_id_medioSolicitud As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_medioSolicitud As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_notas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_notas As Global.samm_controles.controles_general_textoAvanzado
    Protected WithEvents lbl_id_tercero_proveedor As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_tercero_proveedor As Global.samm_controles.controles_busquedaAvanzada
    Protected WithEvents lbl_solucionTelefonica As Global.System.Web.UI.WebControls.Label
    Protected WithEvents rbl_solucionTelefonica As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents lbl_estados As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bus_estados As Global.samm_controles.controles_busquedaAvanzada
    ''' <summary>
    ''' vlsFormulario gathers the ErrorMessage of every failing validator in its validation group.
    ''' The rfv_ validators above therefore report here and not beside their fields.
    ''' </summary>
    Protected WithEvents vlsFormulario As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lbl_mensaje As Global.System.Web.UI.WebControls.Label
    Protected WithEvents imbGuardar As Global.controles.BotonImagen
    Protected WithEvents pan_formulario As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' A HiddenField keeps its Value across postbacks in the posted form data. That lets form state
    ''' survive a round trip independently of view state.
    ''' </summary>
    Protected WithEvents hddEstadoFormulario As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents Bocadillo As Global.controles_general_bocadillo

    ''' <summary>
    ''' Class-level Dim declares a Private field. Its False initializer runs on each request because
    ''' the control instance is recreated per request, so it does not carry over between postbacks.
    ''' </summary>
    Dim m_bol_buscar As Boolean = False
    ''' <summary>
    ''' This field has no initializer and takes the Boolean default of False until something assigns
    ''' it.
    ''' </summary>
    Dim m_bol_registroEditable As Boolean


    ''' <summary>
    ''' Starting at an empty string rather than Nothing means Length and comparisons on it do not
    ''' throw before a value is assigned.
    ''' </summary>
    Private a_str_argumento As String = ""

    ''' <summary>
    ''' VB runs the field initializers for m_bol_buscar and a_str_argumento inside this constructor,
    ''' right after the implicit base constructor call. The control fields are still Nothing at this
    ''' point, so code added here must not touch them.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
