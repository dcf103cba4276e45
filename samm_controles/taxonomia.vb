Imports System.Globalization
Imports capadatos.Acceso_datos

Namespace samm_controles

    ''' <summary>
    ''' Classifies a record in the taxonomy: one drop-down per taxonomy level (view_tax_nivelTax),
    ''' listing the rows of the level's view (tabla, columnaPrincipal, filtro). The choice travels
    ''' in a_str_idRegistroSeleccionadoTaxonomia as "idNivel:idRegistro" pairs joined by commas
    ''' (what samm_logica.Taxonomia stores in tax_taxonomiaRegistro.taxonomia); s_enlazar shows the
    ''' active selection stored for (tabla, a_int_idObjeto).
    ''' </summary>
    Public Class controles_general_taxonomia
        Inherits System.Web.UI.UserControl

        ''' <summary>Markup: the table of the classified records, e.g. doc_documento.solicitud.</summary>
        Public Property tabla As String = ""

        ''' <summary>
        ''' The repeater holds one item per level row bound in s_enlazar, in the same order, which
        ''' is what lets s_enlazar pair Items(i) with Rows(i).
        ''' </summary>
        Private ReadOnly Property p_rpt_niveles As Repeater
            Get
                Return CType(FindControl("rpt_niveles"), Repeater)
            End Get
        End Property

        ''' <summary>
        ''' Reads a ViewState string, giving "" when the key was never set.
        ''' </summary>
        Private Function f_str_vs(ByVal p_str_clave As String) As String
            Return CStr(If(ViewState(p_str_clave), ""))
        End Function

        ''' <summary>
        ''' Kept in ViewState and pushed to every level's validator in OnPreRender, so it works
        ''' whether it is set before or after s_enlazar.
        ''' </summary>
        Public Property a_bln_obligatorio As Boolean
            Get
                Return CBool(If(ViewState("a_bln_obligatorio"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_obligatorio") = value
            End Set
        End Property

        Public Property a_str_grupoValidacion As String
            Get
                Return f_str_vs("a_str_grupoValidacion")
            End Get
            Set(ByVal value As String)
                ViewState("a_str_grupoValidacion") = value
            End Set
        End Property

        ''' <summary>Equipment of the record: levels marked esEquipo list only it.</summary>
        Public Property a_int_idEquipo As Integer
            Get
                ' With 0, levels marked esEquipo list all their rows, like any other level.
                Return CInt(If(ViewState("a_int_idEquipo"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idEquipo") = value
            End Set
        End Property

        ''' <summary>The classified record (0 = new).</summary>
        Public Property a_int_idObjeto As Integer
            Get
                ' With 0, s_enlazar reads no stored classification and every list starts on the
                ' prompt.
                Return CInt(If(ViewState("a_int_idObjeto"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idObjeto") = value
            End Set
        End Property

        Public Property textoBocadillo As String
            Get
                Return f_str_vs("textoBocadillo")
            End Get
            Set(ByVal value As String)
                ViewState("textoBocadillo") = value
            End Set
        End Property

        ''' <summary>Style suffix: "_blo", "_bus" or "".</summary>
        Public Property CssClass As String
            Get
                Return f_str_vs("CssClass")
            End Get
            Set(ByVal value As String)
                ViewState("CssClass") = value
            End Set
        End Property

        ''' <summary>The choice: "idNivel:idRegistro" for each level with a row chosen, joined by commas.</summary>
        Public ReadOnly Property a_str_idRegistroSeleccionadoTaxonomia As String
            Get
                Dim v_lst As New List(Of String)
                For Each v_rpi As RepeaterItem In p_rpt_niveles.Items
                    Dim v_drp As DropDownList = CType(v_rpi.FindControl("drp_registro"), DropDownList)
                    ' The prompt item has the value "", so levels left on it are skipped. For
                    ' example, level 3 on row 12 and level 5 on the prompt give "3:12".
                    If v_drp.SelectedValue <> "" Then
                        v_lst.Add(CType(v_rpi.FindControl("hdd_nivel"), HiddenField).Value & ":" & v_drp.SelectedValue)
                    End If
                Next
                Return String.Join(",", v_lst)
            End Get
        End Property

        ''' <summary>Builds the levels and their lists and selects what is stored for the record.</summary>
        Public Sub s_enlazar()
            ' With a company, only that company's levels are listed; with "", the levels of every
            ' company are listed.
            Dim v_str_empresa As String = samm_web.web.f_str_empresaActual("tax_nivelTax")
            Dim v_str_sql As String = "select * from view_tax_nivelTax where active=1"
            Dim v_dtt_niveles As DataTable
            If v_str_empresa <> "" Then
                v_dtt_niveles = Conexion.f_dtt_consultar(v_str_sql & " and eid=@p0 order by id", v_str_empresa)
            Else
                v_dtt_niveles = Conexion.f_dtt_consultar(v_str_sql & " order by id")
            End If
            Dim v_dic_guardado As New Dictionary(Of String, String)
            If a_int_idObjeto > 0 Then
                ' Only the most recent active stored row (highest id) is read. For example, "3:12,
                ' 5:40" becomes {"3"→"12", "5"→"40"}; a pair without exactly one colon is dropped,
                ' and a level given twice keeps its last value.
                Dim v_obj As Object = Conexion.f_obj_escalar("select taxonomia from view_tax_taxonomiaRegistro where active=1 and tabla=@p0 and id_registro=@p1 order by id desc limit 1", tabla, a_int_idObjeto)
                If v_obj IsNot Nothing AndAlso Not IsDBNull(v_obj) Then
                    For Each v_str_par As String In CStr(v_obj).Split(","c)
                        Dim v_strV As String() = v_str_par.Split(":"c)
                        If v_strV.Length = 2 Then v_dic_guardado(v_strV(0).Trim()) = v_strV(1).Trim()
                    Next
                End If
            End If
            p_rpt_niveles.DataSource = v_dtt_niveles
            p_rpt_niveles.DataBind()
            For i As Integer = 0 To v_dtt_niveles.Rows.Count - 1
                Dim v_drw As DataRow = v_dtt_niveles.Rows(i)
                Dim v_rpi As RepeaterItem = p_rpt_niveles.Items(i)
                Dim v_str_nivel As String = Convert.ToString(v_drw("id"), CultureInfo.InvariantCulture)
                ' The level name is HTML-encoded before it goes into the label.
                CType(v_rpi.FindControl("lbl_nivel"), Label).Text = HttpUtility.HtmlEncode(CStr(v_drw("nivelTax")))
                ' The hidden field carries the level id across postbacks, so the choice getter can
                ' pair it with the selected row.
                CType(v_rpi.FindControl("hdd_nivel"), HiddenField).Value = v_str_nivel
                Dim v_str_columna As String = CStr(v_drw("columnaPrincipal"))
                ' Each level's list comes from its own table and column; an optional filter is
                ' appended as "and (filtro)", and "where 1=1" lets the later clauses always begin
                ' with "and".
                Dim v_str_consulta As String = "select id, " & v_str_columna & " as texto from " & CStr(v_drw("tabla")) & " where 1=1"
                If Not IsDBNull(v_drw("filtro")) AndAlso CStr(v_drw("filtro")).Trim() <> "" Then v_str_consulta &= " and (" & CStr(v_drw("filtro")) & ")"
                Dim v_dtt_registros As DataTable
                ' An equipment level with a known equipment lists only that row; any other level
                ' lists all its rows sorted by the text column (position 2).
                If CBool(v_drw("esEquipo")) AndAlso a_int_idEquipo > 0 Then
                    v_dtt_registros = Conexion.f_dtt_consultar(v_str_consulta & " and id=@p0", a_int_idEquipo)
                Else
                    v_dtt_registros = Conexion.f_dtt_consultar(v_str_consulta & " order by 2")
                End If
                Dim v_drp As DropDownList = CType(v_rpi.FindControl("drp_registro"), DropDownList)
                v_drp.Items.Clear()
                ' The first item is the prompt with value "", the value that both the choice
                ' getter and the required validator treat as "no choice".
                v_drp.Items.Add(New ListItem(Resources.res_controles.seleccione, ""))
                For Each v_drw_registro As DataRow In v_dtt_registros.Rows
                    v_drp.Items.Add(New ListItem(Convert.ToString(v_drw_registro("texto")), Convert.ToString(v_drw_registro("id"), CultureInfo.InvariantCulture)))
                Next
                Dim v_str_guardado As String = Nothing
                ' A stored value is selected only if it is still among the listed rows. Otherwise
                ' an equipment level that found its one row (prompt plus that row, so Items.Count
                ' = 2) preselects that row at index 1.
                If v_dic_guardado.TryGetValue(v_str_nivel, v_str_guardado) AndAlso v_drp.Items.FindByValue(v_str_guardado) IsNot Nothing Then
                    v_drp.SelectedValue = v_str_guardado
                ElseIf CBool(v_drw("esEquipo")) AndAlso a_int_idEquipo > 0 AndAlso v_drp.Items.Count = 2 Then
                    v_drp.SelectedIndex = 1
                End If
            Next
        End Sub

        ''' <summary>Clears the choice of every level.</summary>
        Public Sub s_limpiar()
            For Each v_rpi As RepeaterItem In p_rpt_niveles.Items
                ' With nothing selected, a drop-down shows its first item, the prompt, so the
                ' choice getter then returns "".
                CType(v_rpi.FindControl("drp_registro"), DropDownList).ClearSelection()
            Next
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' Styles, balloon and validators are reapplied to every level on each render, so
            ' settings changed after s_enlazar still take effect.
            For Each v_rpi As RepeaterItem In p_rpt_niveles.Items
                Dim v_drp As DropDownList = CType(v_rpi.FindControl("drp_registro"), DropDownList)
                ' The suffix is appended to "drp", e.g. "_blo" gives "drp_blo" and "" gives "drp".
                v_drp.CssClass = "drp" & CssClass
                If textoBocadillo <> "" Then
                    v_drp.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & textoBocadillo & "')"
                    v_drp.Attributes("onblur") = "javascript: ocultar('tbl_bocadillo');"
                Else
                    v_drp.Attributes.Remove("onfocus")
                    v_drp.Attributes.Remove("onblur")
                End If
                Dim v_rfv As RequiredFieldValidator = CType(v_rpi.FindControl("rfv_registro"), RequiredFieldValidator)
                v_rfv.Enabled = a_bln_obligatorio
                v_rfv.ValidationGroup = a_str_grupoValidacion
            Next
        End Sub

    End Class

End Namespace
