Imports samm_logica
Imports samm_web
Imports samm_controles
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class controles_seg_gas_gasto
    Inherits formularioASCX

    ''' <summary>
    ''' variable que indica si se puede editar o no el registro actual.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_bol_registroEditable As Boolean

#Region "Propiedades de controles Web"

    ''' <summary>
    ''' Objeto que representa la Profile para la página actual.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(MyBase.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Objeto que representa el ApplicationInstance para la página actual.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return MyBase.Context.ApplicationInstance()
        End Get
    End Property

#End Region

#Region "FUNCIONES Y RUTINAS PRIVADAS"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            'llamado a s_inicializarControles para inicializar los controles de la ASCX
            s_inicializarControles()
        End If
    End Sub

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles imbGuardar.Click
        ' Saving only happens in Editar or Duplicar, and searching only in Buscar. In Visualizar
        ' the click does nothing. After a save the grid gets an empty filter, so it reloads every
        ' record.
        If (a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
            'guarda el registro
            s_guardarFormulario()
            'pone el filtro de la grilla como cadena vacia para que la grilla se actualice
            'con todos los registros 
            OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            'actualiza el update panel de la barra de botones y mensajes
            CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
        ElseIf a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            'Si el estado del formulario es modo Buscar toma el filtro y actualiza la grilla
            OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro()))
        End If
    End Sub

    ''' <summary>
    ''' The help checkbox adds or removes the help-bubble handlers on every field.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        If chb_ayudaCampo.Checked = True Then
            establecerToolTipAyuda()
        Else
            quitarToolTipAyuda()
        End If
    End Sub

#End Region

#Region "FUNCIONES Y RUTINAS PUBLICAS"

    ''' <summary>
    ''' Esta sub se encarga de inicializar los textos y propiedades de los controles de la ASCX.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub s_inicializarControles()
        'Inicialización de los Label
        lbl_gasto.Text = Resources.res_metadata.gas_gasto_gasto
        lbl_gasto_codigo.Text = Resources.res_metadata.gas_gasto_gasto_codigo
        lbl_numero.Text = Resources.res_metadata.gas_gasto_numero
        lbl_fecha_ff.Text = Resources.res_metadata.gas_gasto_fecha_ff
        lbl_dias.Text = Resources.res_metadata.gas_gasto_dias
        lbl_valor.Text = Resources.res_metadata.gas_gasto_valor
        ftb_valor.ValidChars = Aplicacion.f_str_validarCaracteres
        ' Typed keys are checked against the same characters the FilteredTextBoxExtender allows.
        txt_valor.Attributes("onkeypress") = "javascript:return pulsaNumero(event,this.id,false,false,'" + ftb_valor.ValidChars + "');"
        lbl_concepto.Text = Resources.res_metadata.gas_gasto_concepto
        lbl_consignado.Text = Resources.res_metadata.gas_gasto_consignado
        lbl_id_tipogasto.Text = Resources.res_metadata.gas_gasto_id_tipogasto
        lbl_id_usuario_aprobo.Text = Resources.res_metadata.gas_gasto_id_usuario_aprobo
        lbl_id_usuario_solicitante.Text = Resources.res_metadata.gas_gasto_id_usuario_solicitante
        'inicializa el encabezado de la validación 
        vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios
        'filtrando los estados de tipo de documento
        lbl_estados.Text = Resources.res_metadata.doc_estadotipodocumento_estadotipodocumento
        ' The state choices are limited to rows with id_tipoDocumento 0.
        CType(bus_estados, busquedaAvanzada).a_str_filtros = "id_tipoDocumento=" & 0
    End Sub

    ''' <summary>
    ''' The base state runs first. The amount is then reset to visible and writable, and each state
    ''' block below overrides that. Later assignments win, so the order of the calls inside each
    ''' block matters.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        MyBase.s_cambiarEstadoControles()
        'siempre se van a ver estos campos
        txt_valor.Visible = True
        lbl_valor.Visible = True
        'siempre son editables los campos 
        txt_valor.ReadOnly = False

        ' s_controlesBuscar runs after s_ocultarControlesBusqueda, so txt_valor and lbl_valor end
        ' up visible in Visualizar.
        If a_enu_estadoFormulario = enu_estadoFormulario.visualizacion Then
            'oculta los controles de búsqueda
            s_ocultarControlesBusqueda()
            'HACE VISIBLES LOS CONTROLES NECESARIOS PARA BUSCAR 
            s_controlesBuscar()
            'Metodo para eliminar las propiedades de los controles necesarias para la edición
            s_quitarPropiedadesEdicion()
            'deshabilita campos de texto
            txt_gasto.CssClass = "txt_formulario_blo"
            txt_gasto_codigo.CssClass = "txt_formulario_blo"
            txt_numero.CssClass = "txt_entero_blo"
            fec_fecha_ff.CssClass = "txt_fecha_blo"
            fec_fecha_ff.CssClassHora = "txt_hora_blo"
            txt_dias.CssClass = "txt_entero_blo"
            txt_valor.CssClass = "txt_numero_blo"
            txt_concepto.CssClass = "txt_formulario_blo"
            rbl_consignado.CssClass = "rbl_blo"
            'comboboxes
            CType(bus_tipogasto, busquedaAvanzada).CssClass = "_blo"
            CType(bus_usuario_aprobo, busquedaAvanzada).CssClass = "_blo"
            CType(bus_usuario_solicitante, busquedaAvanzada).CssClass = "_blo"
            CType(bus_estados, busquedaAvanzada).CssClass = "_blo"
            'deshabilita los controles
            bus_estados.a_bol_deshabilitar = True
        End If

        ' The controls are cleared first, so no values from a viewed record remain in the search
        ' conditions.
        If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            'reinicia los controles a su valor inicial
            s_limpiarControles()
            'Metodo para mostrar los controles de busqueda asociados a los controles de la presentacion
            s_mostrarControlesBusqueda()
            'HACE VISIBLES LOS CONTROLES NECESARIOS PARA BUSCAR 
            s_controlesBuscar()
            'Metodo para eliminar las propiedades de los controles necesarias para la edición
            s_quitarPropiedadesEdicion()
            'habilita campos para que se puedan diligenciar condiciones de consulta
            txt_gasto.CssClass = "txt_formulario_bus"
            txt_gasto_codigo.CssClass = "txt_formulario_bus"
            txt_numero.CssClass = "txt_entero_bus"
            fec_fecha_ff.CssClass = "txt_fecha_bus"
            fec_fecha_ff.CssClassHora = "txt_hora_bus"
            txt_dias.CssClass = "txt_entero_bus"
            txt_valor.CssClass = "txt_numero_bus"
            ' This runs after s_mostrarControlesBusqueda and s_controlesBuscar have shown the
            ' amount controls. It hides them again for searching.
            txt_valor.Visible = False
            txt_valor_bus.Visible = False
            lbl_valor.Visible = False
            lbl_valor_busA.Visible = False
            lbl_valor_busDesde.Visible = False
            txt_concepto.CssClass = "txt_formulario_bus"
            rbl_consignado.CssClass = "rbl_bus"
            'comboboxes
            CType(bus_tipogasto, busquedaAvanzada).CssClass = "_bus"
            CType(bus_usuario_aprobo, busquedaAvanzada).CssClass = "_bus"
            CType(bus_usuario_solicitante, busquedaAvanzada).CssClass = "_bus"
            'habilita los controles
            bus_estados.a_bol_deshabilitar = False
            CType(bus_estados, busquedaAvanzada).CssClass = "_bus"
        End If

        If a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
            'Se ocultan los controles de búsqueda
            s_ocultarControlesBusqueda()
            'HACE VISIBLES LOS CONTROLES DE EDICIÓN 
            s_controlesEdicion()
            'Siempre es editable
            txt_valor.ReadOnly = False
            ' A type whose text contains "Registro" hides the amount and forces it to "0".
            If bus_tipogasto.TextoSeleccionado.Contains("Registro") Then
                'Se deben ocultar los controles de VALOR en intervalo cudo el campo Tipo de Gasto=Registro
                lbl_valor.Visible = False
                txt_valor.Visible = False
                txt_valor.Text = "0"
                If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
                    lbl_valor_busA.Visible = False
                    lbl_valor_busDesde.Visible = False
                    txt_valor_bus.Visible = False
                End If
            Else
                'Se deben visibilizar los controles cuando el tipode gasto<>Registro
                lbl_valor.Visible = True
                txt_valor.Visible = True
                If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
                    lbl_valor_busA.Visible = True
                    lbl_valor_busDesde.Visible = True
                    txt_valor_bus.Visible = True
                End If
            End If

            'estilos de edición para los campos de texto
            txt_gasto.CssClass = "txt_formulario"
            txt_gasto_codigo.CssClass = "txt_formulario"
            txt_numero.CssClass = "txt_entero"
            fec_fecha_ff.CssClass = "txt_fecha"
            fec_fecha_ff.CssClassHora = "txt_hora"
            txt_dias.CssClass = "txt_entero"
            txt_valor.CssClass = "txt_numero"
            txt_concepto.CssClass = "txt_formulario"
            rbl_consignado.CssClass = "rbl"
            'comboboxes
            CType(bus_tipogasto, busquedaAvanzada).CssClass = ""
            CType(bus_usuario_aprobo, busquedaAvanzada).CssClass = ""
            CType(bus_usuario_solicitante, busquedaAvanzada).CssClass = ""
            CType(bus_estados, busquedaAvanzada).CssClass = ""
            'deshabilita los controles
            bus_estados.a_bol_deshabilitar = True
        End If

    End Sub

    ''' <summary>
    ''' para limpiar el texto de los controles
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub s_limpiarControles()
        txt_gasto.Text = ""
        txt_gasto_codigo.Text = ""
        txt_numero.Text = ""
        ' CDate(Nothing) yields the minimum Date value, which is used here as the empty date.
        CType(fec_fecha_ff, fechaAvanzada).FechaSeleccionada = CDate(Nothing)
        txt_dias.Text = ""
        txt_valor.Text = ""
        txt_concepto.Texto = ""
        ' Setting Nothing clears the radio selection.
        rbl_consignado.SelectedValue = Nothing
        bus_tipogasto.s_limpiar()
        bus_usuario_aprobo.s_limpiar()
        bus_usuario_solicitante.s_limpiar()
        bus_estados.s_limpiar()
    End Sub


    ''' <summary>
    ''' Metodo para hacer set del foco en el control txt_gasto
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Focus()
        ' Focus goes to txt_gasto, the first field that can be edited.
        MyBase.Focus()
        'coloca el enfoque al primer campo habilitado para edición
        SetFocus(txt_gasto.ClientID)
    End Sub

    ''' <summary>
    ''' dado un identificador enlaza los campo de las tablas con los controles web
    ''' </summary>
    ''' <param name="p_int_idRegistro"></param>
    ''' <remarks></remarks>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' Ids of 0 or less do nothing, and the form keeps whatever it showed before.
        If p_int_idRegistro > 0 Then
            'crea un objeto de la clase gas_gasto que inicia con la informacion del registro indicado
            Dim l_gas_gasto As New capadatos.samm_datos.gas_gasto(p_int_idRegistro, f_int_usuarioActual())
            Dim l_est As New capadatos.samm_datos.doc_estadoTipoDocumento(l_gas_gasto.a_int_id_estadoTipoDocumento, f_int_usuarioActual()) 'objeto para el enalce con el estado

            a_int_idRegistroSeleccionado = p_int_idRegistro
            'trae el uid del elemento
            a_str_uid = l_gas_gasto.f_str_getUid()

            'asigna si es posible editar el registro
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "gas_gasto")

            'enlaza a los controles web los datos del objeto
            'token autorizado se trae lo auxiliares
            If Not m_bol_registroEditable Then
                l_gas_gasto.f_str_enlazarAuxiliares()
            End If

            txt_gasto.Text = l_gas_gasto.a_str_gasto
            txt_gasto_codigo.Text = l_gas_gasto.a_str_gasto_codigo
            txt_numero.Text = CStr(l_gas_gasto.a_int_id)
            CType(fec_fecha_ff, fechaAvanzada).FechaSeleccionada = l_gas_gasto.a_dat_fecha_ff
            txt_dias.Text = CStr(l_gas_gasto.a_int_dias)
            txt_valor.Text = String.Format("{0:F}", l_gas_gasto.a_dbl_valor)
            ' This reads the text held by bus_tipogasto before this record's expense type is
            ' assigned below.
            If bus_tipogasto.TextoSeleccionado.Contains("Registro") Then
                'Se deben ocultar los controles de VALOR en intervalo cudo el campo Tipo de Gasto=Registro
                lbl_valor.Visible = False
                txt_valor.Visible = False
            Else
                'Se deben visibilizar los controles cuando el tipode gasto<>Registro
                lbl_valor.Visible = True
                txt_valor.Visible = True
            End If
            txt_concepto.Texto = l_gas_gasto.a_str_concepto
            ' True is shown as "1" and False as "0", matching the values the filter and the save
            ' read back.
            If l_gas_gasto.a_bol_consignado = True Then
                rbl_consignado.SelectedValue = "1"
            Else
                rbl_consignado.SelectedValue = "0"
            End If
            If m_bol_registroEditable Then
                bus_tipogasto.ValorSeleccionado = l_gas_gasto.a_int_id_tipogasto
                'pone el texto a vacío
                bus_tipogasto.a_str_texto = ""
            Else
                bus_tipogasto.a_str_texto = l_gas_gasto.a_str_tipogasto_aux
            End If
            If m_bol_registroEditable Then
                bus_usuario_aprobo.ValorSeleccionado = l_gas_gasto.a_int_id_usuario_aprobo
                'pone el texto a vacío
                bus_usuario_aprobo.a_str_texto = ""
            Else
                bus_usuario_aprobo.a_str_texto = l_gas_gasto.a_str_usuario_aprobo_aux
            End If
            If m_bol_registroEditable Then
                bus_usuario_solicitante.ValorSeleccionado = l_gas_gasto.a_int_id_usuario_solicitante
                'pone el texto a vacío
                bus_usuario_solicitante.a_str_texto = ""
            Else
                bus_usuario_solicitante.a_str_texto = l_gas_gasto.a_str_usuario_solicitante_aux
            End If
            ' The form stays in Visualizar unless the record is editable, its state code is not
            ' "CER" and a_bln_puedeEditar is set. The state selector is filled below in every
            ' case.
            If m_bol_registroEditable Then
                If (a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear) Then
                    'pone el estado del formulario en edición
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf (a_int_idRegistroSeleccionado > 0 And l_est.a_str_estadoTipoDocumento_codigo <> "CER" AndAlso a_bln_puedeEditar) Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If
            bus_estados.ValorSeleccionado = l_gas_gasto.a_int_id_estadoTipoDocumento
        End If
    End Sub

    ''' <summary>
    ''' guarda el formulario 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub s_guardarFormulario()
        ' An id of 0 gives an empty object, which the save inserts. Any other id loads that record
        ' to be updated.
        Dim l_gas_gasto As New capadatos.samm_datos.gas_gasto(a_int_idRegistroSeleccionado, f_int_usuarioActual())
        Dim l_str_resultado As String = ""

        'para que no salga un error cuando el campo no sea llenado.
        l_gas_gasto.a_str_gasto = txt_gasto.Text
        l_gas_gasto.a_str_gasto_codigo = txt_gasto_codigo.Text

        ' An empty number is saved as 0. After an insert it is replaced by the new id.
        If txt_numero.Text <> "" Then
            l_gas_gasto.a_int_numero = txt_numero.Text
        Else
            l_gas_gasto.a_int_numero = 0
        End If

        ' With no date entered, the value loaded from the record is kept.
        If fec_fecha_ff.Texto <> "" Then
            l_gas_gasto.a_dat_fecha_ff = CType(fec_fecha_ff, fechaAvanzada).FechaSeleccionada
        End If
        If txt_dias.Text <> "" Then
            l_gas_gasto.a_int_dias = txt_dias.Text
        Else
            l_gas_gasto.a_int_dias = 0
        End If
        ' An empty amount is also written back as "0" to the textbox, so the form shows what was
        ' saved.
        If txt_valor.Text <> "" Then
            l_gas_gasto.a_dbl_valor = txt_valor.Text
        Else
            txt_valor.Text = "0"
            l_gas_gasto.a_dbl_valor = 0
        End If

        l_gas_gasto.a_str_concepto = txt_concepto.Texto

        ' Consignado is set only when a radio is chosen. The "1" or "0" value becomes the boolean.
        If rbl_consignado.SelectedValue <> Nothing Then
            l_gas_gasto.a_bol_consignado = rbl_consignado.SelectedValue
        End If

        ' A value of -1 leaves the loaded id unchanged.
        If bus_tipogasto.ValorSeleccionado <> -1 Then
            l_gas_gasto.a_int_id_tipogasto = bus_tipogasto.ValorSeleccionado
        End If

        If bus_usuario_aprobo.ValorSeleccionado <> -1 Then
            l_gas_gasto.a_int_id_usuario_aprobo = bus_usuario_aprobo.ValorSeleccionado
        End If

        If bus_usuario_solicitante.ValorSeleccionado <> -1 Then
            l_gas_gasto.a_int_id_usuario_solicitante = bus_usuario_solicitante.ValorSeleccionado
        End If


        ' A new record is inserted first because both later steps need the id it produces.
        ' Duplication copies the intermediate rows from a_int_idRegistroDuplicar onto that new id.
        ' The number is then set equal to the id and written with a second update, so an insert
        ' that returns id 57 ends with numero 57.
        If a_int_idRegistroSeleccionado = 0 Then
            l_gas_gasto.a_int_id_estadoTipoDocumento = Documento.f_int_estadoInicial(enu_subTipoDocumento.Inicio, f_str_empresaActual("doc_estadoTipoDocumento"))
            l_str_resultado = l_gas_gasto.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)

            'si después de crear se define que es un duplicado el registro, la clase intermedia
            'los inserta automaticamente y se agrega la duplización de los documentos
            If l_str_resultado = "" AndAlso a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then
                l_str_resultado = Aplicacion.f_str_duplicarRegistroEnIntermedias("gas_gasto", a_int_idRegistroDuplicar, l_gas_gasto.a_int_id, f_int_usuarioActual(), f_str_empresaActual("gas_gasto"), f_str_licencia(True))
            End If

            'numero para tomar el valor de id y ponerlo en numero
            l_gas_gasto.a_int_numero = l_gas_gasto.a_int_id
            l_str_resultado &= l_gas_gasto.f_strActualizar(Nothing)
        Else
            l_str_resultado = l_gas_gasto.f_strActualizar(Nothing)
        End If

        ' A non-empty result from the data layer is its error text. It is raised with the
        ' errorGuardar prefix, so the caller's grid refresh and bar update never run.
        If l_str_resultado <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & l_str_resultado)
        Else
            ' After an insert the selected id moves from 0 to the new id, so the control state is
            ' refreshed once. Saving an existing record leaves the id unchanged and skips this.
            If a_int_idRegistroSeleccionado <> l_gas_gasto.a_int_id Then
                a_int_idRegistroSeleccionado = l_gas_gasto.a_int_id
                s_cambiarEstadoControles()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE fragment for the grid. It starts with "1=1" so every condition can be
    ''' appended with " and ", and an empty form returns just "1=1", which matches every row. In
    ''' each pair, the main control is the lower bound (&gt;=) and its _bus twin is the upper bound
    ''' (&lt;=). For example, txt_numero "10" and txt_numero_bus "20" give "1=1 and [id] &gt;= 10
    ''' and [id] &lt;= 20".
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        Dim l_str_filtro As String
        'debe inicializar con esto para que siempre haga bien la sintaxis del where
        l_str_filtro = "1=1"
        If txt_gasto.Text <> "" Then
            ' Single quotes are doubled so the typed text stays inside the LIKE literal. For
            ' example, d'a becomes '%d''a%'.
            l_str_filtro = l_str_filtro & " and [gasto] like '%" & Replace(txt_gasto.Text, "'", "''") & "%'"
        End If
        If txt_gasto_codigo.Text <> "" Then
            l_str_filtro = l_str_filtro & " and [gasto_codigo] like '%" & Replace(txt_gasto_codigo.Text, "'", "''") & "%'"
        End If
        If txt_numero.Text <> "" AndAlso IsNumeric(txt_numero.Text) Then
            l_str_filtro = l_str_filtro & " and [id] >= " & txt_numero.Text
        End If
        If txt_numero_bus.Text <> "" AndAlso IsNumeric(txt_numero_bus.Text) Then
            l_str_filtro = l_str_filtro & " and [id] <= " & txt_numero_bus.Text
        End If
        If fec_fecha_ff.Texto <> "" Then
            ' The date is written day-first and read back with style 103, which is dd/mm/yyyy, so
            ' both sides agree on the day and month order.
            l_str_filtro = l_str_filtro & " and [fecha_ff] >= convert(smalldatetime, '" & Format(CType(fec_fecha_ff, fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If fec_fecha_ff_bus.Texto <> "" Then
            l_str_filtro = l_str_filtro & " and [fecha_ff] <= convert(smalldatetime, '" & Format(CType(fec_fecha_ff_bus, fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") & "',103)"
        End If
        If txt_dias.Text <> "" AndAlso IsNumeric(txt_dias.Text) Then
            l_str_filtro = l_str_filtro & " and [dias] >= " & txt_dias.Text
        End If
        If txt_dias_bus.Text <> "" AndAlso IsNumeric(txt_dias_bus.Text) Then
            l_str_filtro = l_str_filtro & " and [dias] <= " & txt_dias_bus.Text
        End If
        ' txt_valor is hidden in Buscar mode, but any text it still holds is used as the lower
        ' bound. s_limpiarControles empties it when Buscar is entered.
        If txt_valor.Text <> "" AndAlso IsNumeric(txt_valor.Text) Then
            l_str_filtro = l_str_filtro & " and [valor] >= " & txt_valor.Text
        End If
        If txt_valor_bus.Text <> "" AndAlso IsNumeric(txt_valor_bus.Text) Then
            l_str_filtro = l_str_filtro & " and [valor] <= " & txt_valor_bus.Text
        End If
        If txt_concepto.Texto <> "" Then
            l_str_filtro = l_str_filtro & " and [concepto] like '%" & Replace(txt_concepto.Texto, "'", "''") & "%'"
        End If
        ' The radio values are "1" or "0" and are written without quotes. With no selection the
        ' value is empty and the condition is left out.
        If rbl_consignado.SelectedValue <> "" Then
            l_str_filtro = l_str_filtro & " and [consignado] = " & rbl_consignado.SelectedValue
        End If
        ' A value of -1 is taken as no selection in the search selectors, and the condition is
        ' left out.
        If bus_tipogasto.ValorSeleccionado <> -1 Then
            l_str_filtro = l_str_filtro & " and [id_tipogasto] =" & bus_tipogasto.ValorSeleccionado
        End If
        If bus_usuario_aprobo.ValorSeleccionado <> -1 Then
            l_str_filtro = l_str_filtro & " and [id_usuario_aprobo] =" & bus_usuario_aprobo.ValorSeleccionado
        End If
        If bus_usuario_solicitante.ValorSeleccionado <> -1 Then
            l_str_filtro = l_str_filtro & " and [id_usuario_solicitante] =" & bus_usuario_solicitante.ValorSeleccionado
        End If
        ' The state filter uses > 0, so both 0 and -1 mean no state condition.
        If bus_estados.ValorSeleccionado > 0 Then
            l_str_filtro = l_str_filtro & " and [id_estadoTipoDocumento] =" & bus_estados.ValorSeleccionado
        End If

        Return l_str_filtro

    End Function

    Private Sub establecerToolTipAyuda()
        'gasto
        txt_gasto.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_gasto & "')"
        txt_gasto.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_gasto & "')"
        txt_gasto.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_gasto.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        'gasto_codigo
        txt_gasto_codigo.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_gasto_codigo & "')"
        txt_gasto_codigo.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_gasto_codigo & "')"
        txt_gasto_codigo.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_gasto_codigo.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        'numero
        txt_numero.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_numero & "')"
        txt_numero.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_numero & "')"
        txt_numero.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_numero.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        'fecha_ff
        fec_fecha_ff.TextoBocadillo = Resources.res_campoAyuda.gas_gasto_fecha_ff
        'dias
        txt_dias.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_dias & "')"
        txt_dias.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_dias & "')"
        txt_dias.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_dias.Attributes("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        'valor
        txt_valor.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_valor & "')"
        txt_valor.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_valor & "')"
        ' txt_valor gets no onkeypress here, so its numeric key filter is not replaced by the call
        ' that hides the help bubble.
        txt_valor.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
        'concepto
        txt_concepto.TextoBocadillo = Resources.res_campoAyuda.gas_gasto_concepto
        'consignado
        rbl_consignado.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_consignado & "')"
        rbl_consignado.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Resources.res_campoAyuda.gas_gasto_consignado & "')"
        ' While the pointer is over the list, the page-wide mousedown handler is removed so a
        ' click on a radio does not hide the bubble. Mouseout restores the handler.
        rbl_consignado.Attributes("onmouseover") = "document.onmousedown = null;"
        rbl_consignado.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        'comboboxes
        bus_tipogasto.textoBocadillo = Resources.res_campoAyuda.gas_gasto_id_tipogasto
        bus_usuario_aprobo.textoBocadillo = Resources.res_campoAyuda.gas_gasto_id_usuario_aprobo
        bus_usuario_solicitante.textoBocadillo = Resources.res_campoAyuda.gas_gasto_id_usuario_solicitante
    End Sub

    ''' <summary>
    ''' Only the onclick and onfocus handlers are cleared. The onblur and onkeypress hide calls, and
    ''' the list's mouse handlers, stay in place.
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        'gasto
        txt_gasto.Attributes("onclick") = ""
        txt_gasto.Attributes("onfocus") = ""
        'gasto_codigo
        txt_gasto_codigo.Attributes("onclick") = ""
        txt_gasto_codigo.Attributes("onfocus") = ""
        'numero
        txt_numero.Attributes("onclick") = ""
        txt_numero.Attributes("onfocus") = ""
        'fecha_ff
        fec_fecha_ff.TextoBocadillo = ""
        'dias
        txt_dias.Attributes("onclick") = ""
        txt_dias.Attributes("onfocus") = ""
        'valor
        txt_valor.Attributes("onclick") = ""
        txt_valor.Attributes("onfocus") = ""
        'concepto
        txt_concepto.TextoBocadillo = ""
        'consignado
        rbl_consignado.Attributes("onclick") = ""
        rbl_consignado.Attributes("onfocus") = ""
        'comboboxes
        bus_tipogasto.textoBocadillo = ""
        bus_usuario_aprobo.textoBocadillo = ""
        bus_usuario_solicitante.textoBocadillo = ""
    End Sub

    ''' <summary>
    ''' Metodo para mostrar los controles de busqueda asociados a los controles de la presentacion
    ''' </summary>
    ''' <remarks>fecha: 04/08/2009</remarks>
    Private Sub s_mostrarControlesBusqueda()
        'Valores en control de numeros
        lbl_numero_busDesde.Text = Resources.res_controles.desde
        lbl_numero_busA.Text = Resources.res_controles.a
        lbl_numero_busDesde.Visible = True
        lbl_numero_busA.Visible = True
        txt_numero_bus.Visible = True
        'Valores en control de fecha
        lbl_fecha_ff_busDesde.Text = Resources.res_controles.desde
        lbl_fecha_ff_busA.Text = Resources.res_controles.a
        lbl_fecha_ff_busDesde.Visible = True
        lbl_fecha_ff_busA.Visible = True
        fec_fecha_ff_bus.Visible = True
        'Valores en control de dias
        lbl_dias_busDesde.Text = Resources.res_controles.desde
        lbl_dias_busA.Text = Resources.res_controles.a
        lbl_dias_busDesde.Visible = True
        lbl_dias_busA.Visible = True
        txt_dias_bus.Visible = True
        'valores en control de valor
        lbl_valor_busDesde.Text = Resources.res_controles.desde
        lbl_valor_busA.Text = Resources.res_controles.a
        lbl_valor_busDesde.Visible = True
        lbl_valor_busA.Visible = True
        txt_valor_bus.Visible = True
        'Se muestra control VALOR
        txt_valor.Visible = True
    End Sub


    ''' <summary>
    ''' Metodo para ocultar los controles de busqueda asociados a los controles de la presentacion
    ''' </summary>
    ''' <remarks>fecha: 04/08/2009</remarks>
    Private Sub s_ocultarControlesBusqueda()
        'Valores en control de numeros
        lbl_numero_busDesde.Visible = False
        lbl_numero_busA.Visible = False
        txt_numero_bus.Visible = False
        'Valores en control de fecha
        lbl_fecha_ff_busDesde.Visible = False
        lbl_fecha_ff_busA.Visible = False
        fec_fecha_ff_bus.Visible = False
        'Valores en control de dias
        lbl_dias_busDesde.Visible = False
        lbl_dias_busA.Visible = False
        txt_dias_bus.Visible = False
        'valores en control de valor
        lbl_valor_busDesde.Visible = False
        lbl_valor_busA.Visible = False
        txt_valor_bus.Visible = False
        'Se oculta control VALOR
        txt_valor.Visible = False
    End Sub
#End Region
    Protected Sub bus_tipogasto_seleccionar(ByVal sender As Object, ByVal e As System.EventArgs) Handles bus_tipogasto.seleccionar

        'Declaración de variables
        Dim l_str_valorSeleccionadoTipogasto As String = CType(bus_tipogasto.ValorSeleccionado(), String)
        Dim l_gas_tipoGasto As New capadatos.samm_datos.gas_tipoGasto(CInt(l_str_valorSeleccionadoTipogasto), f_int_usuarioActual())

        ' Only the codes "REG" and "ADG" change the amount fields. Any other code leaves them as
        ' they were.
        If l_gas_tipoGasto.a_str_tipoGasto_codigo.Equals("REG") Then
            'Se deben ocultar los controles de VALOR en intervalo cudo el campo Tipo de Gasto=Registro
            lbl_valor.Visible = False
            txt_valor.Visible = False
            ' A Registro type carries no amount, so 0 is stored in the hidden field.
            txt_valor.Text = 0
            If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
                lbl_valor_busA.Visible = False
                lbl_valor_busDesde.Visible = False
                txt_valor_bus.Visible = False
            End If
        ElseIf l_gas_tipoGasto.a_str_tipoGasto_codigo.Equals("ADG") Then
            'Se deben visibilizar los controles cuando el tipode gasto<>Registro
            ftb_valor.ValidChars = Aplicacion.f_str_validarCaracteres
            ' The numeric key filter is reapplied with the current valid characters.
            txt_valor.Attributes("onkeypress") = "javascript:return pulsaNumero(event,this.id,false,false,'" & ftb_valor.ValidChars & "');"
            lbl_valor.Visible = True
            txt_valor.Visible = True
            ' Clearing the text makes the user enter the amount for this type.
            txt_valor.Text = ""
            If a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
                lbl_valor_busA.Visible = True
                lbl_valor_busDesde.Visible = True
                txt_valor_bus.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' These controls are made visible and writable because only the search views use them this
    ''' way.
    ''' </summary>
    Private Sub s_controlesBuscar()
        'hace visibles los controles que no tienen el mismo ID de las otras vistas o 
        'que solo se usan para buscar. 

        txt_numero.ReadOnly = False
        txt_valor.ReadOnly = False
        txt_valor.Visible = True
        lbl_valor.Visible = True
    End Sub

    ''' <summary>
    ''' Search mode drops the required flags so that empty fields do not block a search.
    ''' </summary>
    Private Sub s_quitarPropiedadesEdicion()

        'quita las validaciones requeridas para editar y podder hacer la búsqueda 
        fec_fecha_ff.a_bln_obligatorio = False
        bus_usuario_solicitante.a_bln_obligatorio = False
    End Sub

    Private Sub s_controlesEdicion()
        txt_numero.ReadOnly = True
        txt_valor.ReadOnly = False
        Dim l_gas_gasto As New capadatos.samm_datos.gas_gasto(a_int_idRegistroSeleccionado, f_int_usuarioActual())
        ' Expense type id 1 shows the amount, and it is writable only while the document state
        ' code is "NUE". Type id 2 hides the amount. Any other type keeps the visibility already
        ' set by the caller.
        If l_gas_gasto.a_int_id_tipogasto = 1 Then
            'Hacer una validación de estado: que sea "NUE"
            txt_valor.ReadOnly = CType(New capadatos.samm_datos.doc_estadoTipoDocumento(l_gas_gasto.a_int_id_estadoTipoDocumento, -1), capadatos.samm_datos.doc_estadoTipoDocumento).a_str_estadoTipoDocumento_codigo <> "NUE"

            'Se deben visibilizar los controles cuando el tipode gasto<>Registro
            txt_valor.Visible = True
            lbl_valor.Visible = True
        ElseIf l_gas_gasto.a_int_id_tipogasto = 2 Then
            txt_valor.Visible = False
            lbl_valor.Visible = False
        End If

        'cambia el valor de la propiedad _blnObligatorio del control para que el control fechaAvanzada
        'pueda realizar la comparación con los valores del otro control de fecha
        fec_fecha_ff.a_str_grupoValidacion = "form"
        fec_fecha_ff.a_bln_obligatorio = True
        'comboboxes
        bus_usuario_solicitante.a_str_grupoValidacion = "form"
        bus_usuario_solicitante.a_bln_obligatorio = True
        bus_usuario_solicitante.s_enlazar()
    End Sub

End Class
