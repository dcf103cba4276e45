Imports System.Globalization
Imports capadatos.Acceso_datos

Namespace Global

    ''' <summary>
    ''' The equipment's documents in progress: the information of the equipment (a_str_infoEquipo,
    ''' HTML) and the open requests of the same equipment other than the current document.
    ''' </summary>
    Public Class controles_equ_equ_documentosCurso
        Inherits System.Web.UI.UserControl

        ''' <summary>The equipment; -1 = none.</summary>
        Public Property a_ind_idEquipo As Integer
            Get
                ' When nothing was stored the equipment reads as -1, so s_enlazar's "> 0" test
                ' binds an empty list; 0 and any negative value behave the same way.
                Return CInt(If(ViewState("a_ind_idEquipo"), -1))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_ind_idEquipo") = value
            End Set
        End Property

        ''' <summary>The current document, left out of the list.</summary>
        Public Property a_ind_idDocumento As Integer
            Get
                ' Unset reads as 0, so the query's "id<>@p1" then leaves out only a row whose id
                ' is 0.
                Return CInt(If(ViewState("a_ind_idDocumento"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_ind_idDocumento") = value
            End Set
        End Property

        ''' <summary>
        ''' The text is written as-is into the Literal lit_infoEquipo in OnPreRender, so it is
        ''' rendered as HTML, not as plain text.
        ''' </summary>
        Public Property a_str_infoEquipo As String
            Get
                Return CStr(If(ViewState("a_str_infoEquipo"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_infoEquipo") = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, so the equipment information stays hidden unless a form turns this
        ''' on.
        ''' </summary>
        Public Property a_bol_mostrarInfoEquipo As Boolean
            Get
                Return CBool(If(ViewState("a_bol_mostrarInfoEquipo"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bol_mostrarInfoEquipo") = value
            End Set
        End Property

        ''' <summary>Fills the list of open requests of the equipment (empty when there is none).</summary>
        Public Sub s_enlazar()
            Dim v_gdv As GridView = CType(FindControl("gdv_documentos"), GridView)
            ' With no equipment the grid is bound to this table, which has no rows, so it renders
            ' its empty state.
            Dim v_dtt As New DataTable()
            If a_ind_idEquipo > 0 Then
                ' An open request is active, belongs to this equipment, is not the current
                ' document, and has a closing date that is null or on or before 1900-01-01; the
                ' newest request comes first. @p0 and @p1 take the two trailing arguments in that
                ' order.
                v_dtt = Conexion.f_dtt_consultar(
                    "select doc_documento_solicitud_documento_codigo as codigo, doc_documento_solicitud_fecha_fh as fecha, doc_documento_solicitud_fechaLimite_fh as fechaLimite" &
                    " from view_doc_documento_solicitud where active=1 and id_equipo=@p0 and id<>@p1" &
                    " and (doc_documento_solicitud_fechaCierre_ff is null or doc_documento_solicitud_fechaCierre_ff <= '1900-01-01')" &
                    " order by doc_documento_solicitud_fecha_fh desc", a_ind_idEquipo, a_ind_idDocumento)
                ' From here on the table's columns carry the resource texts as their names, so any
                ' grid field bound to them must use those same texts.
                v_dtt.Columns("codigo").ColumnName = Resources.res_metadata.doc_documento_documento_codigo
                v_dtt.Columns("fecha").ColumnName = Resources.res_metadata.doc_documento_fecha_fh
                v_dtt.Columns("fechaLimite").ColumnName = Resources.res_metadata.doc_documento_fechalimite_fh
            End If
            v_gdv.DataSource = v_dtt
            v_gdv.DataBind()
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' Applied at PreRender so that values set at any earlier point of the request are
            ' shown; a Literal with Visible False renders nothing.
            Dim v_lit As Literal = CType(FindControl("lit_infoEquipo"), Literal)
            v_lit.Text = a_str_infoEquipo
            v_lit.Visible = a_bol_mostrarInfoEquipo
        End Sub

    End Class

End Namespace
