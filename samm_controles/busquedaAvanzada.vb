Imports System.Globalization
Imports capadatos.Acceso_datos

Namespace samm_controles

    ''' <summary>
    ''' Base of the lookups (single and multiple): lists the rows of a table through its view
    ''' view_&lt;tabla&gt;, limited by a_str_filtros, a_str_filtroTemporal, active rows and the current
    ''' company where the table has one. The table and its columns come from the form's markup
    ''' (tabla="ter_tercero" campoTexto="tercero"). The list is bound on demand and again before
    ''' rendering whenever its filters changed.
    ''' </summary>
    Public MustInherit Class busquedaAvanzada
        Inherits System.Web.UI.UserControl

        ''' <summary>Raised when the user picks another item (only while the list posts back).</summary>
        Public Event seleccionar(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>The inner list (a drop-down or a multiple list box).</summary>
        Protected MustOverride ReadOnly Property p_lsc_listado As ListControl

        ''' <summary>True when the list starts with an empty item (nothing chosen).</summary>
        Protected MustOverride ReadOnly Property p_bol_itemVacio As Boolean

        Protected ReadOnly Property p_rfv_listado As RequiredFieldValidator
            Get
                Return CType(FindControl("rfvListado"), RequiredFieldValidator)
            End Get
        End Property

        Protected ReadOnly Property p_rfv_buscado As RequiredFieldValidator
            Get
                Return CType(FindControl("rfv_buscado"), RequiredFieldValidator)
            End Get
        End Property

#Region "Configuración desde el marcado"

        ''' <summary>The table listed, e.g. ter_tercero or doc_documento.solicitud.</summary>
        Public Property tabla As String = ""

        ''' <summary>Column shown; by default the entity name (ter_tercero -> tercero).</summary>
        Public Property campoTexto As String = ""

        ''' <summary>Column whose value is the item's value.</summary>
        Public Property campoValor As String = "id"

        Protected Function f_str_vista() As String
            Return "view_" & tabla.Replace(".", "_")
        End Function

        Protected Function f_str_campoTexto() As String
            If campoTexto <> "" Then Return campoTexto
            Dim v_str As String = tabla.Substring(tabla.IndexOf("_"c) + 1)
            Return v_str.Substring(v_str.LastIndexOf("."c) + 1)
        End Function

#End Region

#Region "Propiedades"

        Protected Function f_str_vs(ByVal p_str_clave As String) As String
            Return CStr(If(ViewState(p_str_clave), ""))
        End Function

        Protected Function f_bol_vs(ByVal p_str_clave As String) As Boolean
            Return CBool(If(ViewState(p_str_clave), False))
        End Function

        ''' <summary>Base condition (SQL, no WHERE) on the listed view.</summary>
        Public Property a_str_filtros As String
            Get
                Return f_str_vs("a_str_filtros")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_filtros") = value
            End Set
        End Property

        ''' <summary>Extra condition AND-ed with a_str_filtros; the forms reset it with "".</summary>
        Public Property a_str_filtroTemporal As String
            Get
                Return f_str_vs("a_str_filtroTemporal")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_filtroTemporal") = value
            End Set
        End Property

        ''' <summary>Query string the original search page took; kept, no search page uses it here.</summary>
        Public Property a_str_parametros As String
            Get
                Return f_str_vs("a_str_parametros")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_parametros") = value
            End Set
        End Property

        Public Property a_bln_obligatorio As Boolean
            Get
                Return f_bol_vs("a_bln_obligatorio")
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_obligatorio") = value
                If p_rfv_listado IsNot Nothing Then p_rfv_listado.Enabled = value
            End Set
        End Property

        Public Property a_str_grupoValidacion As String
            Get
                Return f_str_vs("a_str_grupoValidacion")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_grupoValidacion") = value
                If p_rfv_listado IsNot Nothing Then
                    p_rfv_listado.ValidationGroup = value
                    p_rfv_buscado.ValidationGroup = value
                End If
            End Set
        End Property

        Public Property a_bol_deshabilitar As Boolean
            Get
                Return f_bol_vs("a_bol_deshabilitar")
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bol_deshabilitar") = value
                If p_lsc_listado IsNot Nothing Then p_lsc_listado.Enabled = Not value
            End Set
        End Property

        ''' <summary>Post back on a change (raising seleccionar). By default: when a form handles seleccionar.</summary>
        Public Property a_bol_postBack As Boolean
            Get
                If ViewState("a_bol_postBack") Is Nothing Then Return seleccionarEvent IsNot Nothing
                Return CBool(ViewState("a_bol_postBack"))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bol_postBack") = value
            End Set
        End Property

        ''' <summary>Style suffix: "_blo" read-only, "_bus" search, "" edit.</summary>
        Public Overridable Property CssClass As String
            Get
                Return f_str_vs("CssClass")
            End Get
            Set(ByVal value As String)
                ViewState("CssClass") = value
            End Set
        End Property

        ''' <summary>Help balloon text; "" removes it.</summary>
        Public Property textoBocadillo As String
            Get
                Return f_str_vs("textoBocadillo")
            End Get
            Set(ByVal value As String)
                ViewState("textoBocadillo") = value
            End Set
        End Property

        ''' <summary>Client id of the box that takes the chosen subtype's prefix ("" = none).</summary>
        Public Property a_str_clientIDTxtPrefijo As String
            Get
                Return f_str_vs("a_str_clientIDTxtPrefijo")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtPrefijo") = value
            End Set
        End Property

        ''' <summary>Text shown instead of the list for a record that cannot be edited; "" shows the list.</summary>
        Public Property a_str_texto As String
            Get
                Return f_str_vs("a_str_texto")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_texto") = value
            End Set
        End Property

        ''' <summary>The chosen id; -1 when nothing is chosen.</summary>
        Public Property ValorSeleccionado As Integer
            Get
                If Not f_bol_enlazado() Then
                    Return CInt(If(ViewState("ValorSeleccionado"), -1))
                End If
                Dim v_lst As List(Of String) = f_lst_seleccion()
                If v_lst.Count = 0 Then Return -1
                Return CInt(v_lst(0))
            End Get
            Set(ByVal value As Integer)
                ViewState("ValorSeleccionado") = value
                If f_bol_enlazado() Then s_seleccionar(New List(Of String) From {value.ToString(CultureInfo.InvariantCulture)})
            End Set
        End Property

        ''' <summary>Text of the chosen item (or a_str_texto when that is shown).</summary>
        Public ReadOnly Property TextoSeleccionado As String
            Get
                If a_str_texto <> "" Then Return a_str_texto
                If Not f_bol_enlazado() Then s_enlazar()
                Dim v_lit As ListItem = p_lsc_listado.SelectedItem
                If v_lit Is Nothing OrElse v_lit.Value = "" Then Return ""
                Return v_lit.Text
            End Get
        End Property

#End Region

#Region "Métodos"

        Protected Function f_bol_enlazado() As Boolean
            Return f_bol_vs("enlazado")
        End Function

        ''' <summary>Values selected now: from the list once bound, else the values set before binding.</summary>
        Protected Overridable Function f_lst_seleccion() As List(Of String)
            Dim v_lst As New List(Of String)
            If f_bol_enlazado() Then
                For Each v_lit As ListItem In p_lsc_listado.Items
                    If v_lit.Selected AndAlso v_lit.Value <> "" Then v_lst.Add(v_lit.Value)
                Next
            ElseIf ViewState("ValorSeleccionado") IsNot Nothing Then
                v_lst.Add(CInt(ViewState("ValorSeleccionado")).ToString(CultureInfo.InvariantCulture))
            End If
            Return v_lst
        End Function

        ''' <summary>Clears the choice and the read-only text.</summary>
        Public Overridable Sub s_limpiar()
            a_str_texto = ""
            ' The list is read again, so records made since the page opened appear in it.
            ViewState("enlazado") = False
            ValorSeleccionado = -1
        End Sub

        Private Function f_str_empresa() As String
            If tabla = "" Then Return ""
            Return samm_web.web.f_str_empresaActual(tabla)
        End Function

        ''' <summary>What the list depends on; a change rebinds it before rendering.</summary>
        Protected Overridable Function f_str_firma() As String
            Return tabla & "|" & a_str_filtros & "|" & a_str_filtroTemporal & "|" & f_str_empresa()
        End Function

        ''' <summary>Rows of the view: active, within the filters and the company, in display order.</summary>
        Protected Function f_dtt_listado() As DataTable
            Dim v_str_sql As String = "select * from " & f_str_vista() & " where active=1"
            If a_str_filtros.Trim() <> "" Then v_str_sql &= " and (" & a_str_filtros & ")"
            If a_str_filtroTemporal.Trim() <> "" Then v_str_sql &= " and (" & a_str_filtroTemporal & ")"
            Dim v_str_empresa As String = f_str_empresa()
            If v_str_empresa <> "" Then
                Return Conexion.f_dtt_consultar(v_str_sql & " and eid=@p0 order by " & f_str_orden(), v_str_empresa)
            End If
            Return Conexion.f_dtt_consultar(v_str_sql & " order by " & f_str_orden())
        End Function

        Protected Overridable Function f_str_orden() As String
            Return f_str_campoTexto()
        End Function

        ''' <summary>Lets a lookup put the listed rows in another order.</summary>
        Protected Overridable Function f_dtt_ordenar(ByVal p_dtt As DataTable) As DataTable
            Return p_dtt
        End Function

        Protected Overridable Function f_str_textoFila(ByVal p_drw As DataRow) As String
            Dim v_obj As Object = p_drw(f_str_campoTexto())
            Return If(IsDBNull(v_obj), "", CStr(v_obj))
        End Function

        ''' <summary>Lets a lookup keep more data of the listed rows (prefixes, response times).</summary>
        Protected Overridable Sub s_datosAdicionales(ByVal p_dtt As DataTable)
        End Sub

        ''' <summary>(Re)binds the list from the filters, keeping the current choice.</summary>
        Public Overridable Sub s_enlazar()
            Dim v_lst_seleccion As List(Of String) = f_lst_seleccion()
            Dim v_dtt As DataTable = f_dtt_ordenar(f_dtt_listado())
            Dim v_lsc As ListControl = p_lsc_listado
            v_lsc.Items.Clear()
            If p_bol_itemVacio Then v_lsc.Items.Add(New ListItem(Resources.res_controles.seleccione, ""))
            For Each v_drw As DataRow In v_dtt.Rows
                v_lsc.Items.Add(New ListItem(f_str_textoFila(v_drw), Convert.ToString(v_drw(campoValor), CultureInfo.InvariantCulture)))
            Next
            s_datosAdicionales(v_dtt)
            ViewState("enlazado") = True
            ViewState("firma") = f_str_firma()
            s_seleccionar(v_lst_seleccion)
        End Sub

        ''' <summary>
        ''' Selects these ids. An id the filters leave out (a stored value of an older record) is
        ''' added from the view so the record still shows it.
        ''' </summary>
        Protected Sub s_seleccionar(ByVal p_lst_valores As List(Of String))
            Dim v_lsc As ListControl = p_lsc_listado
            v_lsc.ClearSelection()
            For Each v_str As String In p_lst_valores
                Dim v_int As Integer
                If Not Integer.TryParse(v_str, v_int) OrElse v_int <= 0 Then Continue For
                Dim v_lit As ListItem = v_lsc.Items.FindByValue(v_int.ToString(CultureInfo.InvariantCulture))
                If v_lit Is Nothing Then
                    Dim v_dtt As DataTable = Conexion.f_dtt_consultar("select * from " & f_str_vista() & " where " & campoValor & "=@p0", v_int)
                    If v_dtt.Rows.Count = 0 Then Continue For
                    v_lit = New ListItem(f_str_textoFila(v_dtt.Rows(0)), v_int.ToString(CultureInfo.InvariantCulture))
                    v_lsc.Items.Add(v_lit)
                End If
                v_lit.Selected = True
                If Not TypeOf v_lsc Is ListBox Then Exit For
            Next
        End Sub

        ''' <summary>Raises seleccionar when the change came from a list that posts back.</summary>
        Protected Sub s_alCambiarSeleccion(ByVal sender As Object, ByVal e As EventArgs)
            If p_lsc_listado.AutoPostBack Then RaiseEvent seleccionar(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            AddHandler p_lsc_listado.SelectedIndexChanged, AddressOf s_alCambiarSeleccion
            ' Values the markup set before the inner controls existed.
            If ViewState("a_bln_obligatorio") IsNot Nothing Then a_bln_obligatorio = a_bln_obligatorio
            If ViewState("a_str_grupoValidacion") IsNot Nothing Then a_str_grupoValidacion = a_str_grupoValidacion
            If ViewState("a_bol_deshabilitar") IsNot Nothing Then a_bol_deshabilitar = a_bol_deshabilitar
            If ViewState("CssClass") IsNot Nothing Then CssClass = CssClass
        End Sub

        Protected Function f_str_js(ByVal p_str As String) As String
            Return p_str.Replace("\", "\\").Replace("'", "\'")
        End Function

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            If Not f_bol_enlazado() OrElse f_str_vs("firma") <> f_str_firma() Then s_enlazar()
            Dim v_lsc As ListControl = p_lsc_listado
            v_lsc.AutoPostBack = a_bol_postBack
            ' Mono renders a disabled list without the attribute: a locked list is rendered
            ' disabled, so the browser neither changes nor posts it and the stored value stays.
            If a_bol_deshabilitar Then v_lsc.Attributes("disabled") = "disabled" Else v_lsc.Attributes.Remove("disabled")
            p_rfv_listado.ErrorMessage = controlCompuesto.f_str_etiqueta(Me)
            controlCompuesto.s_ponerBocadillo(v_lsc, textoBocadillo)
            Dim v_lbl As Label = TryCast(FindControl("lbl_texto"), Label)
            If v_lbl IsNot Nothing Then
                v_lbl.Text = HttpUtility.HtmlEncode(a_str_texto)
                v_lbl.Visible = (a_str_texto <> "")
                v_lsc.Visible = (a_str_texto = "")
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The lookup: a drop-down (drpListado) with an empty first item; shows a_str_texto instead
    ''' for a record that cannot be edited. On a document form it can also fill the subtype's
    ''' prefix box and the deadline boxes on the client when an item is chosen.
    ''' </summary>
    Public Class controles_busquedaAvanzada
        Inherits busquedaAvanzada

        Private ReadOnly Property p_drp_listado As DropDownList
            Get
                Return CType(FindControl("drpListado"), DropDownList)
            End Get
        End Property

        Protected Overrides ReadOnly Property p_lsc_listado As ListControl
            Get
                Return p_drp_listado
            End Get
        End Property

        Protected Overrides ReadOnly Property p_bol_itemVacio As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Property CssClass As String
            Get
                Return MyBase.CssClass
            End Get
            Set(ByVal value As String)
                MyBase.CssClass = value
                If p_drp_listado Is Nothing Then Return
                p_drp_listado.CssClass = "drp" & value
                CType(FindControl("lbl_texto"), Label).CssClass = "lbl_busqueda" & value
            End Set
        End Property

        ''' <summary>Client script run when the user picks an item (before any postback).</summary>
        Public Property a_str_onClientDropChange As String
            Get
                Return f_str_vs("a_str_onClientDropChange")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_onClientDropChange") = value
            End Set
        End Property

        ''' <summary>Kept for the forms that set it; this lookup has no separate edit affordance.</summary>
        Public Property a_bln_habilitaEdicion As Boolean
            Get
                Return f_bol_vs("a_bln_habilitaEdicion")
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_habilitaEdicion") = value
            End Set
        End Property

        ''' <summary>Client id of the element to focus.</summary>
        Public ReadOnly Property a_str_clientID As String
            Get
                Return p_drp_listado.ClientID
            End Get
        End Property

        ''' <summary>Client id of the required-field validator.</summary>
        Public ReadOnly Property a_str_ClienteIDValidador As String
            Get
                Return p_rfv_listado.ClientID
            End Get
        End Property

        Public Property a_str_clientIDTxtFechaActual As String
            Get
                Return f_str_vs("a_str_clientIDTxtFechaActual")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtFechaActual") = value
            End Set
        End Property

        Public Property a_str_clientIDTxtHoraActual As String
            Get
                Return f_str_vs("a_str_clientIDTxtHoraActual")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtHoraActual") = value
            End Set
        End Property

        ''' <summary>Client id of the deadline date box the chosen priority recomputes ("" = none).</summary>
        Public Property a_str_clientIDTxtFechaLimite As String
            Get
                Return f_str_vs("a_str_clientIDTxtFechaLimite")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtFechaLimite") = value
            End Set
        End Property

        Public Property a_str_clientIDTxtHoraLimite As String
            Get
                Return f_str_vs("a_str_clientIDTxtHoraLimite")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtHoraLimite") = value
            End Set
        End Property

        ''' <summary>Equipment of the document, for the priority lookup (0 = none); kept.</summary>
        Public Property a_int_idEquipoPrioridad As Integer
            Get
                Return CInt(If(ViewState("a_int_idEquipoPrioridad"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idEquipoPrioridad") = value
            End Set
        End Property

        ''' <summary>List a hierarchy (rows with codigorecursiva) in tree order, indented by level.</summary>
        Public Property a_bol_recursivArbol As Boolean
            Get
                Return f_bol_vs("a_bol_recursivArbol")
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bol_recursivArbol") = value
            End Set
        End Property

        Public Property a_bol_recursivoTodoelArbol As Boolean
            Get
                Return f_bol_vs("a_bol_recursivoTodoelArbol")
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bol_recursivoTodoelArbol") = value
            End Set
        End Property

        Private Function f_bol_arbol() As Boolean
            Return a_bol_recursivArbol OrElse a_bol_recursivoTodoelArbol
        End Function

        Protected Overrides Function f_str_firma() As String
            Return MyBase.f_str_firma() & "|" & f_bol_arbol().ToString()
        End Function

        Protected Overrides Function f_dtt_ordenar(ByVal p_dtt As DataTable) As DataTable
            If Not f_bol_arbol() OrElse Not p_dtt.Columns.Contains("codigorecursiva") Then Return p_dtt
            Dim v_dtv As New DataView(p_dtt)
            v_dtv.Sort = "codigorecursiva"
            Return v_dtv.ToTable()
        End Function

        Protected Overrides Function f_str_textoFila(ByVal p_drw As DataRow) As String
            Dim v_str As String = MyBase.f_str_textoFila(p_drw)
            If f_bol_arbol() AndAlso p_drw.Table.Columns.Contains("codigorecursiva") AndAlso Not IsDBNull(p_drw("codigorecursiva")) Then
                ' The level is the number of listed ancestors: rows whose code starts this one's.
                Dim v_str_codigo As String = CStr(p_drw("codigorecursiva"))
                Dim v_int_nivel As Integer = p_drw.Table.Rows.Cast(Of DataRow).Count(
                    Function(r) Not IsDBNull(r("codigorecursiva")) AndAlso CStr(r("codigorecursiva")) <> "" AndAlso
                                CStr(r("codigorecursiva")).Length < v_str_codigo.Length AndAlso v_str_codigo.StartsWith(CStr(r("codigorecursiva"))))
                v_str = New String(ChrW(160), 3 * v_int_nivel) & v_str
            End If
            Return v_str
        End Function

        ''' <summary>Keeps, per listed id, the subtype prefix and the priority response hours, when the view has them.</summary>
        Protected Overrides Sub s_datosAdicionales(ByVal p_dtt As DataTable)
            ViewState("mapaPrefijo") = f_str_mapa(p_dtt, "prefijo", True)
            ViewState("mapaHoras") = f_str_mapa(p_dtt, "tiempoRespuesta", False)
        End Sub

        Private Function f_str_mapa(ByVal p_dtt As DataTable, ByVal p_str_columna As String, ByVal p_bol_texto As Boolean) As String
            If Not p_dtt.Columns.Contains(p_str_columna) Then Return ""
            Dim v_lst As New List(Of String)
            For Each v_drw As DataRow In p_dtt.Rows
                Dim v_obj As Object = v_drw(p_str_columna)
                If IsDBNull(v_obj) Then Continue For
                Dim v_str_valor As String = If(p_bol_texto, "'" & f_str_js(CStr(v_obj)) & "'", Convert.ToString(v_obj, CultureInfo.InvariantCulture))
                v_lst.Add("'" & Convert.ToString(v_drw(campoValor), CultureInfo.InvariantCulture) & "':" & v_str_valor)
            Next
            Return "{" & String.Join(",", v_lst) & "}"
        End Function

        Private Const c_str_scriptFechaLimite As String =
            "function s_busquedaFechaLimite(d,m,fa,ha,fl,hl){var h=m[d.value];var f=document.getElementById(fa);if(h==null||!f||f.value=='')return;" &
            "var p=f.value.split('/');var o=ha?document.getElementById(ha):null;var t=(o&&o.value!='')?o.value.split(':'):[0,0];" &
            "var x=new Date(p[2],p[1]-1,p[0],t[0],t[1]);x.setTime(x.getTime()+h*3600000);function z(n){return (n<10?'0':'')+n;}" &
            "var l=document.getElementById(fl);if(l)l.value=z(x.getDate())+'/'+z(x.getMonth()+1)+'/'+x.getFullYear();" &
            "var lh=hl?document.getElementById(hl):null;if(lh)lh.value=z(x.getHours())+':'+z(x.getMinutes());}"

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Dim v_str_js As String = ""
            If a_str_clientIDTxtPrefijo <> "" AndAlso f_str_vs("mapaPrefijo") <> "" Then
                v_str_js &= "var t=document.getElementById('" & a_str_clientIDTxtPrefijo & "');if(t)t.value=(" & f_str_vs("mapaPrefijo") & ")[this.value]||'';"
            End If
            If a_str_clientIDTxtFechaLimite <> "" AndAlso f_str_vs("mapaHoras") <> "" Then
                ScriptManager.RegisterClientScriptBlock(Page, GetType(controles_busquedaAvanzada), "s_busquedaFechaLimite", c_str_scriptFechaLimite, True)
                v_str_js &= "s_busquedaFechaLimite(this," & f_str_vs("mapaHoras") & ",'" & a_str_clientIDTxtFechaActual & "','" & a_str_clientIDTxtHoraActual & "','" &
                            a_str_clientIDTxtFechaLimite & "','" & a_str_clientIDTxtHoraLimite & "');"
            End If
            v_str_js &= a_str_onClientDropChange
            If v_str_js <> "" Then
                p_drp_listado.Attributes("onchange") = v_str_js
            Else
                p_drp_listado.Attributes.Remove("onchange")
            End If
        End Sub

    End Class

End Namespace
