' Turns the values typed or picked in a search form into one SQL condition string over document
' rows, which the override returns to whatever in the base form asks for it. The three shared
' helpers prepare raw input before it is put into the text: quotes are doubled for LIKE patterns,
' numbers are rewritten in invariant form, and comma-separated id lists are checked. Text fields
' become substring matches and lookup controls become id equalities. Paired numeric and date
' fields become ranges, with fixed rules for when only one side of a pair is filled in. Conditions
' are added in a fixed order, each joined with " and ", so every filter that is filled in must
' hold at once.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos
Imports fenvovel_web
Imports fenvovel_logica
Partial Public Class controles_seg_doc_documento_entrada
    Inherits formularioASCX

    ''' <summary>
    ''' Doubles each single quote so that the value stays inside the '%...%' literal it is put into.
    ''' For example, O'Neil becomes O''Neil, which SQL reads back as O'Neil. The characters % and _
    ''' are left as they are, so they keep their LIKE wildcard meaning inside the pattern.
    ''' </summary>
    Private Shared Function f_str_sqlTexto(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes the number that IsNumeric accepts in SQL's form, for example "1.000,5" (es-CO) gives
    ''' 1000.5. Otherwise it returns NULL, and a comparison with NULL is never true in SQL, so "abc"
    ''' in a bound gives "col &gt;= NULL" and no rows rather than a syntax error.
    ''' </summary>
    Private Shared Function f_str_sqlNumero(ByVal valor As String) As String
        If IsNumeric(valor) Then Return CDbl(valor).ToString(Globalization.CultureInfo.InvariantCulture)
        Return "NULL"
    End Function

    ''' <summary>
    ''' Checks a comma-separated list of ids before it goes into an IN (...) list. Each piece must
    ''' parse as a Long after trimming, otherwise the whole list becomes NULL. For example, "4, 9"
    ''' is returned unchanged, with its spaces, while "4,,9" or "4,x" gives NULL, and "id_contacto
    ''' in ( NULL)" then matches no rows.
    ''' </summary>
    Private Shared Function f_str_sqlListaIds(ByVal valor As String) As String
        Dim lng_id As Long
        For Each str_id As String In valor.Split(","c)
            If Not Long.TryParse(str_id.Trim(), lng_id) Then Return "NULL"
        Next
        Return valor
    End Function

    ''' <summary>
    ''' Builds the condition by appending one " and ..." clause for each control that has a value,
    ''' in the order written below. The result has no leading WHERE keyword. When nothing is filled
    ''' in, the result is just "1=1", which matches every row.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        ' Starting from "1=1" lets every later clause begin with " and " with no check for whether
        ' it is the first one.
        Dim str_filtro As String = "1=1"
        'DOCUMENTO ENTRADA FUENTE
        If Not txt_documento_entrada.Text = "" Then
            ' Substring match: "abc" becomes like '%abc%'. The same pattern is used for each text
            ' field that follows.
            str_filtro = str_filtro & " and [documento.entrada] like '%" & f_str_sqlTexto(txt_documento_entrada.Text) & "%'"
        End If

        If Not txt_telefonoEntrega.Text = "" Then
            str_filtro = str_filtro & " and [telefonoEntrega] like '%" & f_str_sqlTexto(txt_telefonoEntrega.Text) & "%'"
        End If
        If Not txt_direccionEntrega.Texto = "" Then
            str_filtro = str_filtro & " and [direccionEntrega] like '%" & f_str_sqlTexto(txt_direccionEntrega.Texto) & "%'"
        End If

        If Not txt_asunto.Text = "" Then
            str_filtro = str_filtro & " and [asunto] like '%" & f_str_sqlTexto(txt_asunto.Text) & "%'"
        End If
        If Not txt_observaciones.Texto = "" Then
            str_filtro = str_filtro & " and [observaciones] like '%" & f_str_sqlTexto(txt_observaciones.Texto) & "%'"
        End If
        If Not txt_solicitante.Text = "" Then
            str_filtro = str_filtro & " and [solicitante] like '%" & f_str_sqlTexto(txt_solicitante.Text) & "%'"
        End If
        ' Lookup controls use -1 to mean nothing is selected. The selected value is put into the
        ' SQL text directly, with no quotes, as an equality on the id column.
        If Not bus_usuario_recibe.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [id_usuario_recibe] =" & bus_usuario_recibe.ValorSeleccionado
        End If
        If Not bus_tercero_transportador.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [id_tercero_transportador] =" & bus_tercero_transportador.ValorSeleccionado
        End If

        ' A chosen branch either filters by its own id or, when it has a recursive code, by a
        ' prefix on that code column. The prefix match also picks up rows whose code starts with
        ' the chosen code; for example, code 0103 matches 0103 and 010305.
        If bus_sucursal.ValorSeleccionado <> -1 Then
            ' Loads the selected branch record so that its recursive code can be read before the
            ' condition is chosen.
            Dim clasificacionPadre As New samm_datos.ter_sucursal(bus_sucursal.ValorSeleccionado)
            If clasificacionPadre.a_str_codigorecursiva.Equals("") Then
                str_filtro = str_filtro & " and [id_sucursal] =" & bus_sucursal.ValorSeleccionado
            Else
                ' The code is put inside the quoted LIKE pattern exactly as the record holds it,
                ' with a trailing % so that it works as a prefix match.
                str_filtro = str_filtro & " and [ter_sucursal_codigorecursiva] like'" & clasificacionPadre.a_str_codigorecursiva & "%'"
            End If
        End If
        'DOCUMENTO NUMERICO
        If Not txt_documento_codigo.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_documento_codigo] like '%" & f_str_sqlTexto(txt_documento_codigo.Text) & "%'"
        End If
        ' Document number rules: when both boxes are filled in, they form an inclusive range. For
        ' example, 10 and 20 give >= 10 and <= 20. When only one box is filled in, it is used as
        ' both bounds, so 15 alone means exactly 15. Input that is not numeric becomes NULL, and
        ' that bound matches nothing.
        If Not txt_documento_numero.Text = "" And Not txt_documento_numero_bus.Text = "" Then
            If Not txt_documento_numero.Text = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_documento_numero] >= " & f_str_sqlNumero(txt_documento_numero.Text)
            End If
            If Not txt_documento_numero_bus.Text = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_documento_numero] <= " & f_str_sqlNumero(txt_documento_numero_bus.Text)
            End If
        Else
            ' Only the "from" box is filled in: it is used as both bounds, which gives an exact
            ' match.
            If Not txt_documento_numero.Text = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_documento_numero] >= " & f_str_sqlNumero(txt_documento_numero.Text)
                str_filtro = str_filtro & " and [doc_documento_entrada_documento_numero] <= " & f_str_sqlNumero(txt_documento_numero.Text)
            End If
            ' Only the "to" box is filled in: it is used the same way, as an exact match.
            If Not txt_documento_numero_bus.Text = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_documento_numero] >= " & f_str_sqlNumero(txt_documento_numero_bus.Text)
                str_filtro = str_filtro & " and [doc_documento_entrada_documento_numero] <= " & f_str_sqlNumero(txt_documento_numero_bus.Text)
            End If
        End If

        ' Date pairs follow the document number rules. When both controls have text, their values
        ' form a range. The string returned by f_str_fechaBD_hora is appended with no added
        ' quotes, so it has to be a complete SQL literal on its own.
        If Not fec_fecha_fh.Texto = "" And Not fec_fecha_fh_bus.Texto = "" Then
            If Not fec_fecha_fh.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh.FechaSeleccionada)
            End If
            If Not fec_fecha_fh_bus.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh_bus.FechaSeleccionada)
            End If
        Else
            ' Only one control has text. If it carries a time (Horavalor is not empty), the match
            ' is that exact moment. If not, the match runs from the selected value to 23:59 of
            ' that same day.
            If Not fec_fecha_fh.Texto = "" Then
                ' With a time given, the same value is used for both >= and <=, so only rows at
                ' exactly that moment match.
                If Not fec_fecha_fh.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh.FechaSeleccionada)
                    ' The day bound is built as text, as the yyyy-MM-dd of the selected date plus
                    ' " 23:59", and then parsed back into a DateTime. Day D therefore becomes D
                    ' 23:59.
                    Dim strFechaBusqueda As String = fec_fecha_fh.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The end-of-day value is written back into the control itself, so the control
                    ' still holds 23:59 after this method returns.
                    fec_fecha_fh.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh.FechaSeleccionada)
                End If

            End If
            ' Only the "to" control has text. It gets the same exact-moment or whole-day handling
            ' as the "from" control above.
            If Not fec_fecha_fh_bus.Texto = "" Then
                If Not fec_fecha_fh_bus.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh_bus.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh_bus.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh_bus.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fecha_fh_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' This is also written back into the control, the same way as for the "from"
                    ' date.
                    fec_fecha_fh_bus.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fecha_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fecha_fh_bus.FechaSeleccionada)
                End If
            End If
        End If


        ' The suggested-date column uses the same pair rules as the main date: a range when both
        ' controls are set, otherwise an exact moment or one whole day from whichever control is
        ' set.
        If Not fec_fechaSugerida_fh.Texto = "" And Not fec_fechaSugerida_fh_bus.Texto = "" Then
            If Not fec_fechaSugerida_fh.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh.FechaSeleccionada)
            End If
            If Not fec_fechaSugerida_fh_bus.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh_bus.FechaSeleccionada)
            End If
        Else
            If Not fec_fechaSugerida_fh.Texto = "" Then
                If Not fec_fechaSugerida_fh.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fechaSugerida_fh.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The 23:59 day end is stored back into the "from" control before it is
                    ' formatted.
                    fec_fechaSugerida_fh.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh.FechaSeleccionada)
                End If
            End If
            If Not fec_fechaSugerida_fh_bus.Texto = "" Then
                If Not fec_fechaSugerida_fh_bus.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh_bus.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh_bus.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh_bus.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fechaSugerida_fh_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The 23:59 day end is stored back into the "to" control before it is
                    ' formatted.
                    fec_fechaSugerida_fh_bus.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaSugerida_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaSugerida_fh_bus.FechaSeleccionada)
                End If
            End If
        End If

        ' The closing-date column uses the same pair rules as the other dates, and is formatted
        ' with the same helper as the dated columns that carry a time.
        If Not fec_fechaCierre_ff.Texto = "" And Not fec_fechaCierre_ff_bus.Texto = "" Then
            If Not fec_fechaCierre_ff.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff.FechaSeleccionada)
            End If
            If Not fec_fechaCierre_ff_bus.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] <=" & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff_bus.FechaSeleccionada)
            End If
        Else
            If Not fec_fechaCierre_ff.Texto = "" Then
                If Not fec_fechaCierre_ff.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] <=" & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fechaCierre_ff.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The selected closing date is replaced by 23:59 of the same day, both in the
                    ' control and in the upper bound.
                    fec_fechaCierre_ff.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] <=" & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff.FechaSeleccionada)
                End If
            End If
            If Not fec_fechaCierre_ff_bus.Texto = "" Then
                If Not fec_fechaCierre_ff_bus.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff_bus.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] <=" & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff_bus.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff_bus.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fechaCierre_ff_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The same end-of-day write-back is done for the "to" closing-date control.
                    fec_fechaCierre_ff_bus.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaCierre_ff] <=" & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaCierre_ff_bus.FechaSeleccionada)
                End If
            End If
        End If
        ' The deadline column is the last date pair, and it is handled exactly like the main date
        ' pair.
        If Not fec_fechaLimite_fh.Texto = "" And Not fec_fechaLimite_fh_bus.Texto = "" Then
            If Not fec_fechaLimite_fh.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
            End If
            If Not fec_fechaLimite_fh_bus.Texto = "" Then
                str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh_bus.FechaSeleccionada)
            End If
        Else
            If Not fec_fechaLimite_fh.Texto = "" Then
                If Not fec_fechaLimite_fh.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fechaLimite_fh.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The "from" deadline control keeps the 23:59 value after the filter is built.
                    fec_fechaLimite_fh.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh.FechaSeleccionada)
                End If

            End If
            If Not fec_fechaLimite_fh_bus.Texto = "" Then
                If Not fec_fechaLimite_fh_bus.Horavalor = "" Then
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh_bus.FechaSeleccionada)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh_bus.FechaSeleccionada)
                Else
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] >= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh_bus.FechaSeleccionada)
                    Dim strFechaBusqueda As String = fec_fechaLimite_fh_bus.FechaSeleccionada.ToString("yyyy-MM-dd")
                    strFechaBusqueda += " 23:59"
                    ' The "to" deadline control keeps the 23:59 value after the filter is built.
                    fec_fechaLimite_fh_bus.FechaSeleccionada = Convert.ToDateTime(strFechaBusqueda)
                    str_filtro = str_filtro & " and [doc_documento_entrada_fechaLimite_fh] <= " & Quavavan.Quavavan.f_str_fechaBD_hora(fec_fechaLimite_fh_bus.FechaSeleccionada)
                End If

            End If

        End If
        If Not txt_prefijo.Text = "" Then
            ' The prefix field is a substring match like the other text fields, not a starts-with
            ' match.
            str_filtro = str_filtro & " and [doc_documento_entrada_prefijo] like '%" & f_str_sqlTexto(txt_prefijo.Text) & "%'"
        End If

        ' Amount pairs differ from the document number: each side is applied on its own. For
        ' example, a subtotal of only 100 gives >= 100 with no upper bound, and a "to" of only 500
        ' gives <= 500.
        If Not txt_subtotal.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_subtotal] >= " & f_str_sqlNumero(txt_subtotal.Text)
        End If
        If Not txt_subtotal_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_subtotal] <= " & f_str_sqlNumero(txt_subtotal_bus.Text)
        End If

        ' Discount bounds follow the same independent from/to rule as subtotal.
        If Not txt_descuento.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_descuento] >= " & f_str_sqlNumero(txt_descuento.Text)
        End If
        If Not txt_descuento_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_descuento] <= " & f_str_sqlNumero(txt_descuento_bus.Text)
        End If


        ' Tax bounds follow the same independent from/to rule as subtotal.
        If Not txt_iva.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_iva] >= " & f_str_sqlNumero(txt_iva.Text)
        End If
        If Not txt_iva_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_iva] <= " & f_str_sqlNumero(txt_iva_bus.Text)
        End If


        ' Total bounds follow the same independent from/to rule as subtotal.
        If Not txt_total.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_total] >= " & f_str_sqlNumero(txt_total.Text)
        End If
        If Not txt_total_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_total] <= " & f_str_sqlNumero(txt_total_bus.Text)
        End If


        ' Cost bounds follow the same independent from/to rule as subtotal.
        If Not txt_costo.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_costo] >= " & f_str_sqlNumero(txt_costo.Text)
        End If
        If Not txt_costo_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_costo] <= " & f_str_sqlNumero(txt_costo_bus.Text)
        End If


        ' Profitability bounds follow the same independent from/to rule as subtotal.
        If Not txt_rentabilidad.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_rentabilidad] >= " & f_str_sqlNumero(txt_rentabilidad.Text)
        End If
        If Not txt_rentabilidad_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_rentabilidad] <= " & f_str_sqlNumero(txt_rentabilidad_bus.Text)
        End If
        ' The trm bounds follow the same independent from/to rule, and the value goes through the
        ' same invariant-culture number formatting.
        If Not txt_trm.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_trm] >= " & f_str_sqlNumero(txt_trm.Text)
        End If
        If Not txt_trm_bus.Text = "" Then
            str_filtro = str_filtro & " and [doc_documento_entrada_trm] <= " & f_str_sqlNumero(txt_trm_bus.Text)
        End If
        'doc_documento_entradas
        If Not bus_subtipoDocumento.ValorSeleccionado = -1 Then
            ' The remaining lookup controls each add an equality on their foreign-key column when
            ' something is selected, using -1 as "none", the same way as the user and carrier
            ' lookups above.
            str_filtro = str_filtro & " and [doc_documento_entrada_id_subtipoDocumento] =" & bus_subtipoDocumento.ValorSeleccionado
        End If
        If Not bus_tercero_cliente.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_tercero_cliente] =" & bus_tercero_cliente.ValorSeleccionado
        End If
        If Not bus_documento.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_documento] =" & bus_documento.ValorSeleccionado
        End If
        If Not bus_tercero_proveedor.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_tercero_proveedor] =" & bus_tercero_proveedor.ValorSeleccionado
        End If
        If Not bus_prioridadDocumento.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_prioridadDocumento] =" & bus_prioridadDocumento.ValorSeleccionado
        End If
        If Not bus_moneda.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_moneda] =" & bus_moneda.ValorSeleccionado
        End If
        If Not bus_estadoTipoDocumento.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_estadoTipoDocumento] =" & bus_estadoTipoDocumento.ValorSeleccionado
        End If
        If Not bus_motivoestado.ValorSeleccionado = -1 Then
            str_filtro = str_filtro & " and [doc_documento_entrada_id_motivoestado] =" & bus_motivoestado.ValorSeleccionado
        End If

        ' This lookup gives its selection as a string of ids, where empty means none. The subquery
        ' keeps only documents linked to at least one of those contacts through rows with
        ' active=1. For example, "4,9" becomes id in (select id_documento ... id_contacto in (
        ' 4,9)).
        If Not busContactos.ValorSeleccionado = "" Then
            str_filtro = str_filtro & " and id in (select id_documento from doc_documento_contacto where active=1 and id_contacto in ( " & f_str_sqlListaIds(busContactos.ValorSeleccionado) & "))"
        End If

        ' An empty SelectedValue means no option was picked. The item's value is put in unquoted,
        ' so the list's item values have to be valid SQL literals for that column.
        If Not rbl_esPorAjuste.SelectedValue = "" Then
            str_filtro = str_filtro & " and [esPorAjuste] = " & rbl_esPorAjuste.SelectedValue
        End If
        ' The returned text holds only conditions joined by " and ", with no WHERE keyword and no
        ' ordering.
        Return str_filtro
    End Function

End Class
