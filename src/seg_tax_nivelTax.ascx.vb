Imports samm_controles
Imports controles_general_bocadillo
Imports samm_logica
Imports System.Web.UI.WebControls
Imports controles
Imports samm_web
Imports System.Data
Imports capadatos.samm_datos
Partial Class controles_seg_tax_nivelTax
    Inherits samm_web.formularioASCX

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Rutina que se ejecuta cuando se carga la pagina. 
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Se pregunta si NO se está realizando un PostBack
        If Not (IsPostBack) Then
            'Se inicializan los controles del formulario
            s_inicializarControles()
        End If

    End Sub
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Se dispara cuando se hace click en el boton de guardar.
    ''' </summary>
    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click

        'Se pregunta si se está creando o editando
        If Me.a_enu_estadoFormulario = enu_estadoFormulario.nuevo Or Me.a_enu_estadoFormulario = enu_estadoFormulario.duplicar Then

            'Se guardan los datos del formulario.
            If f_str_validarDatos() = "" Then
                ' Runs only when f_str_validarDatos returned without throwing. That call may
                ' already have rewritten txt_tabla into its stored form. For example,
                ' "dbo.equipos" becomes "view_dbo_equipos": the "view_" prefix is added and dots
                ' become underscores. That rewritten value is what gets saved.
                s_guardarFormulario()
                ' Tells the hosting grid to refresh with command "guardarRegistro" and an empty
                ' argument. If s_guardarFormulario throws, this line is never reached.
                Me.OnActualizaGrilla(New CommandEventArgs("guardarRegistro", ""))
            End If

        ElseIf Me.a_enu_estadoFormulario = enu_estadoFormulario.busqueda Then
            'Se actualiza la grilla
            Me.OnActualizaGrilla(New CommandEventArgs("ActualizaGrilla", f_str_obtenerFiltro))

        End If

    End Sub
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Determina si se el toolTip con la ayuda del campo se presenta o se oculta.
    ''' </summary>
    Protected Sub chb_ayudaCampo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_ayudaCampo.CheckedChanged
        ' The checkbox state is the only switch between adding and removing the help bubbles. Both
        ' routines rewrite the same client attributes.
        If chb_ayudaCampo.Checked Then
            ' Attaches the onclick/onfocus help bubbles and the hide-on-blur/keypress handlers to
            ' every field.
            Call establecerToolTipAyuda()
        Else
            ' Clears only the bubble-showing handlers. The hide handlers stay attached and just
            ' hide the bubble.
            Call quitarToolTipAyuda()
        End If

    End Sub

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Inicializa los permisos, eventos y demás que debe tener el formulario.
    ''' </summary>
    Public Sub s_inicializarControles()

        ' Called from Page_Load only on the first request, so captions and help texts are set once
        ' from the "res_metadata", "res_mensajes" and "res_controles" resource files.
        lbl_nivelTax.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_nivelTax")
        lbl_nivelTax_codigo.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_nivelTax_codigo")
        lbl_id_nivelTax.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_id_nivelTax")
        lbl_tabla.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_tabla")
        lbl_filtro.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_filtro")
        lbl_columnaPrincipal.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_columnaPrincipal")
        lbl_esEquipo.Text = Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_nivelTax_esEquipo")

        'Titulos de controles de validación
        vlsFormulario.HeaderText = Web.f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")

        'Mensaje para la ayuda del campo
        ToggleButtonExtender1.CheckedImageAlternateText = Web.f_str_textoDesdeArchivoRecurso("res_controles", "ayuda_especificano")
        ' The checked state uses the key ending in "no" and the unchecked state the plain key, so
        ' the alternate text tells what the next click will do.
        ToggleButtonExtender1.UncheckedImageAlternateText = Web.f_str_textoDesdeArchivoRecurso("res_controles", "ayuda_especifica")

    End Sub

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Rutina que habilita y deshabilita los controles de este formulario.
    ''' </summary>
    Protected Overrides Sub s_cambiarEstadoControles()
        ' The base routine runs first. The CssClass values set below are therefore what the
        ' controls end up with for each state.
        MyBase.s_cambiarEstadoControles()
        'Se pregunta por el estado del formulario
        Select Case a_enu_estadoFormulario
            ' Read-only view: each control gets its "_blo" style variant.
            Case enu_estadoFormulario.visualizacion

                'Se ocultan los controles de búsqueda
                Call s_ocultarControlesBusqueda()

                txt_nivelTax.CssClass = "txt_formulario_blo"
                txt_nivelTax_codigo.CssClass = "txt_formulario_blo"
                ' The finder control takes a bare suffix class ("_blo", "_bus" or empty), unlike
                ' the text boxes, whose classes begin with "txt_formulario".
                bus_nivelTax.CssClass = "_blo"
                txt_tabla.CssClass = "txt_formulario_blo"
                txt_filtro.CssClass = "txt_formulario_blo"
                txt_columnaPrincipal.CssClass = "txt_formulario_blo"
                rbl_esEquipo.CssClass = "rbl_blo"

                'Se quita la palabra view_ del objeto tabla
                If Me.txt_tabla.Text.Contains("view_") Then
                    ' Shows the table without its prefix. Replace removes every occurrence, so
                    ' "view_dbo_equipos" displays as "dbo_equipos".
                    Me.txt_tabla.Text = Me.txt_tabla.Text.Replace("view_", "")
                End If

            ' Search mode empties all fields first, so every field starts blank and adds no
            ' condition to f_str_obtenerFiltro until the user types in it.
            Case enu_estadoFormulario.busqueda

                'Se limpian el formulario
                Call s_limpiarControles()

                'Se muestran los controles de búsqueda
                Call s_mostrarControlesBusqueda()

                txt_nivelTax.CssClass = "txt_formulario_bus"
                txt_nivelTax_codigo.CssClass = "txt_formulario_bus"
                bus_nivelTax.CssClass = "_bus"
                txt_tabla.CssClass = "txt_formulario_bus"
                txt_filtro.CssClass = "txt_formulario_bus"
                txt_columnaPrincipal.CssClass = "txt_formulario_bus"
                rbl_esEquipo.CssClass = "rbl_bus"

                'Se quita la palabra view_ del objeto tabla
                If Me.txt_tabla.Text.Contains("view_") Then
                    Me.txt_tabla.Text = Me.txt_tabla.Text.Replace("view_", "")
                End If

            ' Creating and duplicating share the editable styling. s_enlazar also puts editable
            ' existing records into the nuevo state.
            Case enu_estadoFormulario.duplicar, enu_estadoFormulario.nuevo

                'Se ocultan los controles de búsqueda
                Call s_ocultarControlesBusqueda()

                txt_nivelTax.CssClass = "txt_formulario"
                txt_nivelTax_codigo.CssClass = "txt_formulario"
                ' An empty class gives the finder its editable look.
                bus_nivelTax.CssClass = ""
                txt_tabla.CssClass = "txt_formulario"
                txt_filtro.CssClass = "txt_formulario"
                txt_columnaPrincipal.CssClass = "txt_formulario"
                rbl_esEquipo.CssClass = "rbl"

                'Se quita la palabra view_ del objeto tabla
                If Me.txt_tabla.Text.Contains("view_") Then
                    ' The user edits the bare table name. f_str_validarDatos adds the "view_"
                    ' prefix back before saving.
                    Me.txt_tabla.Text = Me.txt_tabla.Text.Replace("view_", "")
                End If

        End Select
    End Sub

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Rutina que limpia el formulario
    ''' </summary>
    Public Overrides Sub s_limpiarControles()
        ' Clearing every field matters in search mode: an empty value makes f_str_obtenerFiltro
        ' skip that column's condition.
        txt_nivelTax.Text = ""
        txt_nivelTax_codigo.Text = ""
        ' The finder clears itself through its own routine. Afterwards its ValorSeleccionado is
        ' expected to read -1, the value this class treats as "nothing chosen".
        bus_nivelTax.s_limpiar()
        txt_tabla.Text = ""
        txt_filtro.Text = ""
        txt_columnaPrincipal.Text = ""
        ' Setting SelectedValue to Nothing clears the radio selection. SelectedValue then reads
        ' "", so both the esEquipo filter and the esEquipo assignment on save are skipped.
        rbl_esEquipo.SelectedValue = Nothing

    End Sub
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Asigna el foco al primer control del formulario.
    ''' </summary>
    Public Overrides Sub Focus()
        ' The base focus logic runs first; then the client-side focus is moved to the first text
        ' box by its rendered ClientID.
        MyBase.Focus()
        Me.SetFocus(txt_nivelTax.ClientID)
    End Sub
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' A partir de un identificador, consulta y establece datos en los controles
    ''' </summary>
    ''' <param name="p_int_idRegistro">Indice del objeto a buscar</param>
    Public Sub s_enlazar(ByVal p_int_idRegistro As Integer)
        ' Ids of zero or less leave the controls, the selected id and the form state untouched.
        Dim l_tax_nivelTax As tax_nivelTax
        If p_int_idRegistro > 0 Then
            ' Builds the record object for this id and the current user. Its fields are copied
            ' into the controls below.
            l_tax_nivelTax = New tax_nivelTax(p_int_idRegistro, Web.f_int_usuarioActual)
            ' Remembered so that s_guardarFormulario updates this row instead of inserting a new
            ' one.
            a_int_idRegistroSeleccionado = p_int_idRegistro

            ' The record's uid, together with the table name "tax_nivelTax", decides whether this
            ' record may be edited.
            a_str_uid = l_tax_nivelTax.f_str_getUid
            m_bol_registroEditable = Aplicacion.f_bol_registroEditable(a_str_uid, "tax_nivelTax")

            ' Read-only records need their auxiliary display values, because the finder shows text
            ' rather than a selected id for them.
            If Not m_bol_registroEditable Then
                l_tax_nivelTax.f_str_enlazarAuxiliares()
            End If

            ' Each text field is loaded from the matching record property.
            txt_nivelTax.Text = l_tax_nivelTax.a_str_nivelTax

            txt_nivelTax_codigo.Text = l_tax_nivelTax.a_str_nivelTax_codigo

            ' Editable records load the finder by id and blank its text. Read-only ones only show
            ' the descriptive text from a_str_nivelTax_aux.
            If m_bol_registroEditable Then
                bus_nivelTax.ValorSeleccionado = l_tax_nivelTax.a_int_id_nivelTax
                bus_nivelTax.a_str_texto = ""
            Else
                bus_nivelTax.a_str_texto = l_tax_nivelTax.a_str_nivelTax_aux
            End If

            txt_tabla.Text = l_tax_nivelTax.a_str_tabla

            txt_filtro.Text = l_tax_nivelTax.a_str_filtro

            txt_columnaPrincipal.Text = l_tax_nivelTax.a_str_columnaPrincipal

            ' The boolean becomes "1" or "0". The same strings are converted back with CBool on
            ' save and used as the literal in the search filter.
            If l_tax_nivelTax.a_bol_esEquipo Then
                rbl_esEquipo.SelectedValue = "1"
            Else
                rbl_esEquipo.SelectedValue = "0"
            End If

            'Se cambia el estado del formulario
            'Si el registro es editable y puede crear o editar se señala como Editando
            If m_bol_registroEditable Then
                ' The id was just set to a positive value, so the choice here depends on
                ' a_bln_puedeEditar. Editable plus edit permission gives the nuevo state; anything
                ' else gives visualizacion.
                If (a_int_idRegistroSeleccionado = 0 AndAlso a_bln_puedeCrear) Then
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                ElseIf (a_int_idRegistroSeleccionado > 0 AndAlso a_bln_puedeEditar) Then
                    ' Editing an existing row also uses the nuevo state. Save tells insert from
                    ' update by the stored id, not by the state.
                    a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                Else
                    a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
                End If
            Else
                'Si el registro NO es editable se señala como Detalle
                a_enu_estadoFormulario = enu_estadoFormulario.visualizacion
            End If

        End If
    End Sub
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Guarda los datos del formulario
    ''' </summary>
    Public Sub s_guardarFormulario()
        ' With a stored id of 0 the object represents a new row; any other id targets an existing
        ' row.
        Dim l_tax_nivelTax As New tax_nivelTax(a_int_idRegistroSeleccionado, Web.f_int_usuarioActual)
        Dim l_str_error As String = ""
        l_tax_nivelTax.a_str_nivelTax = txt_nivelTax.Text
        l_tax_nivelTax.a_str_nivelTax_codigo = txt_nivelTax_codigo.Text
        ' -1 means no finder choice, so the property keeps whatever the object was built with.
        If bus_nivelTax.ValorSeleccionado <> -1 Then
            l_tax_nivelTax.a_int_id_nivelTax = bus_nivelTax.ValorSeleccionado
        End If
        l_tax_nivelTax.a_str_tabla = txt_tabla.Text
        l_tax_nivelTax.a_str_filtro = txt_filtro.Text
        l_tax_nivelTax.a_str_columnaPrincipal = txt_columnaPrincipal.Text
        ' With no radio selected, SelectedValue is "", which VB compares equal to Nothing, so
        ' esEquipo is left as built. CBool turns "1" into True and "0" into False.
        If rbl_esEquipo.SelectedValue <> Nothing Then
            l_tax_nivelTax.a_bol_esEquipo = CBool(rbl_esEquipo.SelectedValue)
        End If
        ' An id of 0 means insert, passing the licence and current company. Any other id means
        ' update.
        If a_int_idRegistroSeleccionado = 0 Then
            l_str_error = l_tax_nivelTax.f_strInsertar(Web.f_str_licencia(True), Web.f_str_empresaActual(), Nothing)
            'Si el estado del formulario es Creando se replican los datos de las tablas intermedias
            If l_str_error = "" AndAlso (a_enu_estadoFormulario = enu_estadoFormulario.duplicar) Then
                l_str_error = Aplicacion.f_str_duplicarRegistroEnIntermedias("tax_nivelTax", a_int_idRegistroDuplicar, l_tax_nivelTax.a_int_id, Web.f_int_usuarioActual, Web.f_str_empresaActual("tax_nivelTax"), Web.f_str_licencia(True))
            End If
        Else
            ' An update passes no extra argument; its error text, if any, is handled below like an
            ' insert's.
            l_str_error = l_tax_nivelTax.f_strActualizar(Nothing)
        End If
        ' Any non-empty error text, from insert, duplication or update, becomes an exception
        ' prefixed with the resource message errorGuardar.
        If l_str_error <> "" Then
            Throw New Exception(Resources.res_mensajes.errorGuardar & l_str_error)
        End If
        ' Only an insert changes the id: from 0 to the new a_int_id. The new id is stored and the
        ' control styling is refreshed. Updates skip this block.
        If a_int_idRegistroSeleccionado <> l_tax_nivelTax.a_int_id Then
            a_int_idRegistroSeleccionado = l_tax_nivelTax.a_int_id
            s_cambiarEstadoControles()
        End If

    End Sub
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' A partir de los datos del formulario, se construye el filtro para la realizar la 
    ''' busqueda.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String

        ' Starting with "1=1" lets every condition be appended with " and ". If only txt_nivelTax
        ' holds "ab", the result is "1=1 and [nivelTax] like '%ab%'". With all fields empty it is
        ' just "1=1".
        Dim l_str_filtro As String = "1=1"
        'Filtro por nivelTax
        If txt_nivelTax.Text <> "" Then
            ' Text fields use a contains-match, with single quotes doubled by
            ' f_str_escaparComillas.
            l_str_filtro &= " and [nivelTax] like '%" & f_str_escaparComillas(txt_nivelTax.Text) & "%'"
        End If
        'Filtro por nivelTax_codigo
        If txt_nivelTax_codigo.Text <> "" Then
            l_str_filtro &= " and [nivelTax_codigo] like '%" & f_str_escaparComillas(txt_nivelTax_codigo.Text) & "%'"
        End If
        'Filtro por id_nivelTax
        If bus_nivelTax.ValorSeleccionado <> -1 Then
            ' The finder id is numeric and is appended without quotes as an exact match.
            l_str_filtro &= " and [id_nivelTax] =" & bus_nivelTax.ValorSeleccionado
        End If
        'Filtro por tabla
        If txt_tabla.Text <> "" Then
            l_str_filtro &= " and [tabla] like '%" & f_str_escaparComillas(txt_tabla.Text) & "%'"
        End If
        'Filtro por filtro
        If txt_filtro.Text <> "" Then
            l_str_filtro &= " and [filtro] like '%" & f_str_escaparComillas(txt_filtro.Text) & "%'"
        End If
        'Filtro por columnaPrincipal
        If txt_columnaPrincipal.Text <> "" Then
            l_str_filtro &= " and [columnaPrincipal] like '%" & f_str_escaparComillas(txt_columnaPrincipal.Text) & "%'"
        End If
        'Filtro por esEquipo
        If rbl_esEquipo.SelectedValue <> "" Then
            ' The radio value "1" or "0" is appended unquoted as an exact match.
            l_str_filtro &= " and [esEquipo] = " & rbl_esEquipo.SelectedValue
        End If

        ' Assigning to the function name sets the return value.
        f_str_obtenerFiltro = l_str_filtro

    End Function
    ''' <summary>
    ''' Normalizes txt_tabla, then checks three things: the table exists in the table catalog, the
    ''' main column exists in it, and the filter runs against it. Every failure throws with a
    ''' "res_metadata" message. Otherwise the method returns the empty string.
    ''' </summary>
    Public Function f_str_validarDatos() As String

        'Implementación de validaciones
        Dim l_str_error As String = ""
        ' Square brackets are stripped only when both "[" and "]" appear.
        Dim l_str_nombreTabla As String = Me.txt_tabla.Text
        If l_str_nombreTabla.Contains("[") And l_str_nombreTabla.Contains("]") Then
            l_str_nombreTabla = l_str_nombreTabla.Replace("[", "").Replace("]", "")
        End If

        ' If the name already has "view_", only the local copy is stripped. Otherwise txt_tabla is
        ' rewritten with the prefix and dots become underscores, while the local name keeps its
        ' dots. "dbo.equipos" gives txt_tabla "view_dbo_equipos" and the local name "dbo.equipos".
        If l_str_nombreTabla.Contains("view_") Then
            l_str_nombreTabla = l_str_nombreTabla.Replace("view_", "")
        ElseIf Not l_str_nombreTabla.Contains("view_") Then
            Me.txt_tabla.Text = "view_" + l_str_nombreTabla
            Me.txt_tabla.Text = Me.txt_tabla.Text.Replace(".", "_")
            l_str_nombreTabla = l_str_nombreTabla.Replace("view_", "")
        End If
        Dim l_str_columna As String = Me.txt_columnaPrincipal.Text
        Dim l_str_filtro As String = txt_filtro.Text


        ' Loads the table catalog and matches it exactly on the column "tabla". Quotes are doubled
        ' so the name fits inside the RowFilter literal.
        Dim l_dtt_tablas As DataTable = capadatos.samm_datos.tablas.f_dtt_tablas(TriState.UseDefault)
        Dim l_dtv_tablas As New DataView(l_dtt_tablas)
        l_dtv_tablas.RowFilter = " tabla ='" & f_str_escaparComillas(l_str_nombreTabla) & "'"
        If l_dtv_tablas.ToTable.Rows.Count <= 0 Then
            ' Fallback when the full name is not found: the first four characters are dropped and
            ' the lookup is retried. "dbo.equipos" becomes "equipos". The length check keeps
            ' Substring from throwing on names shorter than four characters.
            If l_str_nombreTabla.Length >= 4 Then l_str_nombreTabla = l_str_nombreTabla.Substring(4)
            l_dtv_tablas.RowFilter = " tabla ='" & f_str_escaparComillas(l_str_nombreTabla) & "'"
            If l_dtv_tablas.ToTable.Rows.Count <= 0 Then
                ' Before throwing, the "view_" prefix is removed from the box. Dots already
                ' replaced stay as underscores, so "dbo.x" is shown as "dbo_x".
                If Me.txt_tabla.Text.Contains("view_") Then
                    Me.txt_tabla.Text = Me.txt_tabla.Text.Replace("view_", "")
                End If
                Throw New Exception(Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_tabla"))
            Else
                ' Columns are read for the shortened name that matched. The main column must match
                ' one of them exactly.
                Dim l_dtt_columnas As DataTable = capadatos.samm_datos.columnas.f_dtt_columnas(l_str_nombreTabla)
                Dim l_dtv_columnas As New DataView(l_dtt_columnas)
                l_dtv_columnas.RowFilter = " columna ='" & f_str_escaparComillas(l_str_columna) & "'"
                If l_dtv_columnas.ToTable.Rows.Count <= 0 Then
                    Throw New Exception(Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_tablaColumna"))
                Else
                    ' Names containing a dot are bracketed before use in the query, for example
                    ' "[dbo.equipos]".
                    If l_str_nombreTabla.Contains(".") Then
                        l_str_nombreTabla = "[" & l_str_nombreTabla & "]"
                    End If
                    ' txt_filtro is placed unchanged after "where", so it must hold a complete SQL
                    ' condition. The column text is likewise placed unchanged after "select".
                    Dim l_dtt_vista As DataTable = capadatos.samm_datos.tablas.f_dtt_ejecutarcomando("select " & l_str_columna & " from " & l_str_nombreTabla & " where " & l_str_filtro & "  ")
                    ' A Nothing result is taken as a bad filter and raises "tax_tablaFiltro".
                    ' Otherwise f_dtt_tablasIDAE is called with the same table, column and filter.
                    If l_dtt_vista IsNot Nothing Then
                        Dim l_tablaIdDe As DataTable = capadatos.samm_datos.tablas.f_dtt_tablasIDAE(l_str_nombreTabla, l_str_columna, l_str_filtro)
                    Else
                        Throw New Exception(Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_tablaFiltro"))
                    End If
                End If
            End If
        Else
            ' Same column, filter and query checks as the fallback branch, but using the name that
            ' matched the catalog directly.
            Dim l_dtt_columnas As DataTable = capadatos.samm_datos.columnas.f_dtt_columnas(l_str_nombreTabla)
            Dim l_dtv_columnas As New DataView(l_dtt_columnas)
            l_dtv_columnas.RowFilter = " columna ='" & f_str_escaparComillas(l_str_columna) & "'"
            If l_dtv_columnas.ToTable.Rows.Count <= 0 Then
                Throw New Exception(Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_tablaColumna"))
            Else
                If l_str_nombreTabla.Contains(".") Then
                    l_str_nombreTabla = "[" & l_str_nombreTabla & "]"
                End If
                Dim l_dtt_vista As DataTable = capadatos.samm_datos.tablas.f_dtt_ejecutarcomando("select " & l_str_columna & " from " & l_str_nombreTabla & " where " & l_str_filtro & "  ")
                If l_dtt_vista IsNot Nothing Then
                    Dim l_tablaIdDe As DataTable = capadatos.samm_datos.tablas.f_dtt_tablasIDAE(l_str_nombreTabla, l_str_columna, l_str_filtro)
                Else
                    Throw New Exception(Web.f_str_textoDesdeArchivoRecurso("res_metadata", "tax_tablaFiltro"))
                End If
            End If
        End If
        ' Only reached when no check threw, so the caller receives the empty string.
        Return l_str_error
    End Function

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Duplica las comillas simples de un valor que se inserta entre comillas en un filtro.
    ''' </summary>
    Private Function f_str_escaparComillas(ByVal p_str_valor As String) As String
        ' Nothing returns "", so callers can pass control text without a null check.
        If p_str_valor Is Nothing Then
            Return ""
        End If
        ' Doubles single quotes: "O'Neil" becomes "O''Neil".
        Return p_str_valor.Replace("'", "''")
    End Function

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Establece el toolTip con la ayuda de los campos
    ''' </summary>
    Private Sub establecerToolTipAyuda()
        ' onclick and onfocus show the help bubble with resource text placed inside a JavaScript
        ' string literal. onblur and onkeypress hide the element "tbl_bocadillo".
        txt_nivelTax.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_nivelTax") & "')"
        txt_nivelTax.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_nivelTax") & "')"
        txt_nivelTax.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_nivelTax.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_nivelTax_codigo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_nivelTax_codigo") & "')"
        txt_nivelTax_codigo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_nivelTax_codigo") & "')"
        txt_nivelTax_codigo.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_nivelTax_codigo.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        ' The finder shows its help through its own textoBocadillo property instead of client
        ' attributes.
        bus_nivelTax.textoBocadillo = Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_id_nivelTax")
        txt_tabla.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_tabla") & "')"
        txt_tabla.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_tabla") & "')"
        txt_tabla.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_tabla.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_filtro.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_filtro") & "')"
        txt_filtro.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_filtro") & "')"
        txt_filtro.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_filtro.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        txt_columnaPrincipal.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_columnaPrincipal") & "')"
        txt_columnaPrincipal.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_columnaPrincipal") & "')"
        txt_columnaPrincipal.Attributes.Item("onblur") = "javascript: ocultar('tbl_bocadillo');"
        txt_columnaPrincipal.Attributes.Item("onkeypress") = "javascript: ocultar('tbl_bocadillo');"
        ' The radio list only gets show handlers, with no blur or keypress hiding. Its onmouseover
        ' sets document.onmousedown to null.
        rbl_esEquipo.Attributes.Item("onclick") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_esEquipo") & "')"
        rbl_esEquipo.Attributes.Item("onfocus") = "javascript:s_mostrarBocadillo(event,'" & Web.f_str_textoDesdeArchivoRecurso("res_campoAyuda", "tax_nivelTax_esEquipo") & "')"
        rbl_esEquipo.Attributes.Item("onmouseover") = "document.onmousedown = null;"
    End Sub

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Quita el toolTip con la ayuda de los campos
    ''' </summary>
    Private Sub quitarToolTipAyuda()
        ' Only the show handlers are cleared. The remaining onblur/onkeypress handlers merely hide
        ' the bubble.
        txt_nivelTax.Attributes.Item("onclick") = ""
        txt_nivelTax.Attributes.Item("onfocus") = ""
        txt_nivelTax_codigo.Attributes.Item("onclick") = ""
        txt_nivelTax_codigo.Attributes.Item("onfocus") = ""
        bus_nivelTax.textoBocadillo = ""
        txt_tabla.Attributes.Item("onclick") = ""
        txt_tabla.Attributes.Item("onfocus") = ""
        txt_filtro.Attributes.Item("onclick") = ""
        txt_filtro.Attributes.Item("onfocus") = ""
        txt_columnaPrincipal.Attributes.Item("onclick") = ""
        txt_columnaPrincipal.Attributes.Item("onfocus") = ""
        rbl_esEquipo.Attributes.Item("onclick") = ""
        rbl_esEquipo.Attributes.Item("onfocus") = ""
    End Sub
    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Muestra controles necesarios para realizar la búsqueda con el formulario.
    ''' </summary>
    Private Sub s_mostrarControlesBusqueda()

    End Sub

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Oculta controles necesarios para realizar la búsqueda con el formulario.
    ''' </summary>
    Private Sub s_ocultarControlesBusqueda()

    End Sub

    ''' <summary>
    ''' Set by s_enlazar for the bound record; it is False until a record with a positive id is
    ''' bound. It selects between id-based and text-based loading of the finder.
    ''' </summary>
    Private m_bol_registroEditable As Boolean

End Class
