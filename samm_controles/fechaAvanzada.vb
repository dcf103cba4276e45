Imports System.Globalization

Namespace samm_controles

    ''' <summary>
    ''' Date (and hour) entry: txt_fecha (dd/MM/yyyy) and txt_hora (HH:mm) inside the block
    ''' dv_fecha. An empty or unreadable date gives Nothing (Date.MinValue), which the forms test
    ''' as "#12:00:00 AM#" or Date.MinValue; setting Nothing empties the boxes, any other date
    ''' (#1/1/1900#, the stored "no date", included) is shown. The hour box shows only when the
    ''' markup leaves mostrarHora on.
    ''' </summary>
    Public MustInherit Class fechaAvanzada
        Inherits controlCompuesto

        ''' <summary>
        ''' Once FindControl finds the date box, the markup's children exist; until then
        ''' f_bol_pendiente queues the setters below and OnInit replays them.
        ''' </summary>
        Protected Overrides ReadOnly Property p_ctl_principal As Control
            Get
                Return p_txt_fecha
            End Get
        End Property

        ''' <summary>
        ''' These formats are used when writing the boxes; reading also accepts the forms without
        ''' leading zeros.
        ''' </summary>
        Private Const c_str_formatoFecha As String = "dd/MM/yyyy"
        Private Const c_str_formatoHora As String = "HH:mm"

        Private ReadOnly Property p_txt_fecha As TextBox
            Get
                Return CType(FindControl("txt_fecha"), TextBox)
            End Get
        End Property

        Private ReadOnly Property p_txt_hora As TextBox
            Get
                Return CType(FindControl("txt_hora"), TextBox)
            End Get
        End Property

        Private ReadOnly Property p_rfv_fecha As RequiredFieldValidator
            Get
                Return CType(FindControl("rfv_fecha"), RequiredFieldValidator)
            End Get
        End Property

        ''' <summary>Markup: False for a date-only control (_ff).</summary>
        Public Property mostrarHora As Boolean = True

        Public Property FechaSeleccionada As Date
            Get
                Dim v_dat As Date
                ' "05/03/2024" and "5/3/2024" both read as 5 March 2024, day first; any other
                ' text, including an empty box, returns Date.MinValue and the hour box is not
                ' looked at.
                If Not Date.TryParseExact(p_txt_fecha.Text.Trim(), {c_str_formatoFecha, "d/M/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, v_dat) Then
                    Return Date.MinValue
                End If
                Dim v_dat_hora As Date
                ' "14:30" or "9:05" is added to the date; an empty or unreadable hour such as
                ' "25:00" leaves the date at 00:00.
                If Date.TryParseExact(p_txt_hora.Text.Trim(), {c_str_formatoHora, "H:mm"}, CultureInfo.InvariantCulture, DateTimeStyles.None, v_dat_hora) Then
                    v_dat = v_dat.Add(v_dat_hora.TimeOfDay)
                End If
                Return v_dat
            End Get
            Set(ByVal value As Date)
                ' Only Date.MinValue empties the boxes; any other date fills both, so a date with
                ' no time writes "00:00" into the hour box even when mostrarHora hides it.
                If value = Date.MinValue Then
                    p_txt_fecha.Text = ""
                    p_txt_hora.Text = ""
                Else
                    p_txt_fecha.Text = value.ToString(c_str_formatoFecha, CultureInfo.InvariantCulture)
                    p_txt_hora.Text = value.ToString(c_str_formatoHora, CultureInfo.InvariantCulture)
                End If
            End Set
        End Property

        ''' <summary>The date text followed by the hour text; "" when nothing is entered.</summary>
        Public ReadOnly Property Texto As String
            Get
                ' No separator is placed between the two parts, e.g. "05/03/202414:30", so the
                ' result is only good for testing whether anything was typed.
                Return p_txt_fecha.Text.Trim() & p_txt_hora.Text.Trim()
            End Get
        End Property

        ''' <summary>The hour text; "" when no hour is entered.</summary>
        Public ReadOnly Property Horavalor As String
            Get
                Return p_txt_hora.Text.Trim()
            End Get
        End Property

        Public ReadOnly Property ClientIDFecha As String
            Get
                Return p_txt_fecha.ClientID
            End Get
        End Property

        Public ReadOnly Property ClientIDHora As String
            Get
                Return p_txt_hora.ClientID
            End Get
        End Property

        Public Property CssClass As String
            Get
                Return p_txt_fecha.CssClass
            End Get
            Set(ByVal value As String)
                ' While the inner box does not exist yet, the setter queues a call to itself and
                ' returns; OnInit replays it once the children exist. The getters have no such
                ' guard and need the inner controls to exist.
                If f_bol_pendiente(Sub() CssClass = value) Then Return
                p_txt_fecha.CssClass = value
            End Set
        End Property

        Public Property CssClassHora As String
            Get
                Return p_txt_hora.CssClass
            End Get
            Set(ByVal value As String)
                If f_bol_pendiente(Sub() CssClassHora = value) Then Return
                p_txt_hora.CssClass = value
            End Set
        End Property

        Public Property a_bln_obligatorio As Boolean
            Get
                ' Only the date box is validated; an hour is never required.
                Return p_rfv_fecha.Enabled
            End Get
            Set(ByVal value As Boolean)
                If f_bol_pendiente(Sub() a_bln_obligatorio = value) Then Return
                p_rfv_fecha.Enabled = value
            End Set
        End Property

        Public Property a_str_grupoValidacion As String
            Get
                Return p_rfv_fecha.ValidationGroup
            End Get
            Set(ByVal value As String)
                If f_bol_pendiente(Sub() a_str_grupoValidacion = value) Then Return
                p_rfv_fecha.ValidationGroup = value
            End Set
        End Property

        ''' <summary>
        ''' Both boxes are locked or unlocked together, while the getter reports only the date box.
        ''' </summary>
        Public Property a_bol_deshabilitar As Boolean
            Get
                Return p_txt_fecha.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                If f_bol_pendiente(Sub() a_bol_deshabilitar = value) Then Return
                p_txt_fecha.ReadOnly = value
                p_txt_hora.ReadOnly = value
            End Set
        End Property

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' Set at PreRender, so a late change to mostrarHora still decides whether the hour box
            ' renders.
            p_txt_hora.Visible = mostrarHora
            ' The message is the text of the nearest visible Label before this control among its
            ' parent's controls, or "" when there is none; the control must have a parent.
            p_rfv_fecha.ErrorMessage = f_str_etiqueta(Me)
            ' The balloon goes on both boxes, including an hour box that is hidden.
            For Each v_txt As TextBox In {p_txt_fecha, p_txt_hora}
                s_ponerBocadillo(v_txt, TextoBocadillo)
            Next
        End Sub

    End Class

    ''' <summary>The date control the forms place (markup controles/fechaAvanzada.ascx).</summary>
    Public Class controles_general_fechaAvanzada
        Inherits fechaAvanzada
    End Class

End Namespace
