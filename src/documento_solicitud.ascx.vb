' Turns the search inputs of a document-request filter form into the text of a SQL WHERE clause,
' returned by the override f_str_obtenerFiltro. Each filled-in input appends one " and ..."
' condition to a clause seeded with "1=1". Lookups add equality on ids, text boxes add substring
' LIKE matches, and paired date or number boxes add lower and upper bounds. f_str_listaIds cleans
' the comma-separated contact list before it is placed inside an IN list. Building a whole-day
' date filter writes an end-of-day time back into that date control, so those controls hold a
' changed value after the call.
Imports capadatos
Partial Class controles_seg_doc_documento_solicitud
    Inherits samm_web.formularioASCX

#Region "Propiedades"

#Region "Campos de Sucursal"

#End Region


#End Region

#Region "metodos publicos"

    ''' <summary>
    ''' Returns a condition body without the WHERE keyword; with every input empty the result is
    ''' just "1=1", which matches all rows. Conditions are appended in a fixed order and all joined
    ''' by AND, so each filled input narrows the result further and there is never an OR between
    ''' different inputs.
    ''' </summary>
    Public Overrides Function f_str_obtenerFiltro() As String
        ' Seeding with the always-true "1=1" lets every later step start with " and " without
        ' checking whether an earlier condition was already added.
        Dim str_sql_where As String = "1=1"
        ' Scratch text reused by every whole-day date branch to build the "day 23:59" string for
        ' the end of that day.
        Dim sq As String = ""
        '************************ Filtros **********************************
        If bus_departamentoSolicitud.ValorSeleccionado > 0 Then
            ' Department, medium and equipment use "> 0", so 0 and negative values both mean no
            ' filter; later lookups such as subtipo, cliente or proveedor compare with "<> -1" and
            ' would add "= 0" for a 0 value.
            str_sql_where = str_sql_where & " and [id_departamentoSolicitud] =" & bus_departamentoSolicitud.ValorSeleccionado
        End If
        If bus_medioSolicitud.ValorSeleccionado > 0 Then
            str_sql_where = str_sql_where & " and [id_medioSolicitud] =" & bus_medioSolicitud.ValorSeleccionado
        End If

        If bus_equipo.ValorSeleccionado > 0 Then
            str_sql_where = str_sql_where & " and [id_equipo] =" & bus_equipo.ValorSeleccionado
        End If

        If (bus_sucursal.ValorSeleccionado <> -1) Then
            ' The branch record is loaded by the selected id only to read its recursive code,
            ' which decides between the two kinds of branch filter below.
            Dim obj_sucursal As New capadatos.samm_datos.ter_sucursal(bus_sucursal.ValorSeleccionado, -1)
            ' With an empty recursive code the filter is an exact id match; otherwise it is a
            ' prefix match on the code column, so the branch row and every row whose code starts
            ' with the same text are kept. Example: code "0103" keeps "0103" and "010301" but not
            ' "0203".
            If obj_sucursal.a_str_codigorecursiva.Equals("") Then
                str_sql_where = str_sql_where & " and [id_sucursal] =" & bus_sucursal.ValorSeleccionado
            Else
                str_sql_where = str_sql_where + " and [ter_sucursal_codigorecursiva] like'" + obj_sucursal.a_str_codigorecursiva + "%'"
            End If
        End If

        If (bus_zona.ValorSeleccionado > 0) Then
            ' Keeps rows with the selected zone id or with any zone whose code contains the
            ' selected zone's code anywhere, since the pattern has '%' on both sides; the inner
            ' subquery reads that code with top 1. Example: code "02" also matches "0201" and
            ' "1023". The OR is wrapped in parentheses so it stays inside the surrounding AND
            ' chain.
            str_sql_where = str_sql_where & " and ( [id_zona] =" & bus_zona.ValorSeleccionado & " or [id_zona] in ( select id from gen_zona " _
                   & "where  zona_codigo like '%'+(select top 1 zona_codigo from gen_zona where id=" _
                   & bus_zona.ValorSeleccionado & "  ) +'%' ))"
        End If

        If txt_email.Text <> "" Then
            ' Free-text boxes from here on use LIKE '%text%', a contains match, and double every
            ' single quote so the typed text stays inside the SQL string literal, e.g. O'Neil
            ' becomes O''Neil. The address and notes boxes read a Texto property instead of Text.
            str_sql_where = str_sql_where + " and [email] like '%" + txt_email.Text.Replace("'", "''") + "%'"
        End If

        If txt_cargo.Text <> "" Then
            str_sql_where = str_sql_where + " and [cargo] like '%" + txt_cargo.Text.Replace("'", "''") + "%'"
        End If

        If txt_direccion.Texto <> "" Then
            str_sql_where = str_sql_where + " and [direccion] like '%" + txt_direccion.Texto.Replace("'", "''") + "%'"
        End If

        If txt_fax.Text <> "" Then
            str_sql_where = str_sql_where + " and [fax] like '%" + txt_fax.Text.Replace("'", "''") + "%'"
        End If

        If txt_telefono.Text <> "" Then
            str_sql_where = str_sql_where + " and [telefono] like '%" + txt_telefono.Text.Replace("'", "''") + "%'"
        End If

        If txt_solicitante.Text <> "" Then
            str_sql_where = str_sql_where + " and [solicitante] like '%" + txt_solicitante.Text.Replace("'", "''") + "%'"
        End If

        If txt_notas.Texto <> "" Then
            ' The notes box searches the motivoservicio column.
            str_sql_where = str_sql_where + " and [motivoservicio] like '%" + txt_notas.Texto.Replace("'", "''") + "%'"
        End If
        ' The radio list is an exact match, not LIKE; an empty selected value means no choice was
        ' made and no filter is added.
        If rbl_solucionTelefonica.SelectedValue <> "" Then
            str_sql_where = str_sql_where + " and [solucionTelefonica] = '" + rbl_solucionTelefonica.SelectedValue.Replace("'", "''") + "'"
        End If

        If txt_documento_codigo.Text <> "" Then
            str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_codigo] like '%" + txt_documento_codigo.Text.Replace("'", "''") + "%'"
        End If

        ' Here -1 marks nothing selected; any other value, including 0, becomes an equality
        ' condition.
        If bus_subtipoDocumento.ValorSeleccionado <> -1 Then
            str_sql_where = str_sql_where & " and [doc_documento_solicitud_id_subtipoDocumento] =" & bus_subtipoDocumento.ValorSeleccionado
        End If

        If bus_tercero_cliente.ValorSeleccionado <> -1 Then
            str_sql_where = str_sql_where & " and [doc_documento_solicitud_id_tercero_cliente] =" & bus_tercero_cliente.ValorSeleccionado
        End If


        'Rango de numero de documento
        If txt_documento_numero.Text <> "" And txt_documento_numero_bus.Text <> "" Then
            ' Both boxes filled: the first is the lower bound and the second the upper bound, both
            ' inclusive and both sent as quoted literals.
            If txt_documento_numero.Text <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_numero] >= '" + txt_documento_numero.Text.Replace("'", "''") + "'"
            End If
            If txt_documento_numero_bus.Text <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_numero] <= '" + txt_documento_numero_bus.Text.Replace("'", "''") + "'"
            End If
        Else
            ' Only one box filled: its value becomes both bounds, so the pair reduces to an exact
            ' match on that number. Example: "120" in either box gives >= '120' and <= '120'.
            If txt_documento_numero.Text <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_numero] >= '" + txt_documento_numero.Text.Replace("'", "''") + "'"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_numero] <= '" + txt_documento_numero.Text.Replace("'", "''") + "'"

            ElseIf (txt_documento_numero_bus.Text <> "") Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_numero] >= '" + txt_documento_numero_bus.Text.Replace("'", "''") + "'"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_documento_numero] <= '" + txt_documento_numero_bus.Text.Replace("'", "''") + "'"
            End If
        End If
        'rango de fechas de registro 
        If fec_fecha_fh.Texto <> "" And fec_fecha_fh_bus.Texto <> "" Then
            'filtra entre un rango
            If fec_fecha_fh.Texto <> "" Then
                ' Two filled controls give an inclusive range from the first control's value to
                ' the second's; one filled control gives a single-minute or single-day filter as
                ' below. The text is formatted day first to match SQL Server style 103
                ' (dd/mm/yyyy) in convert, and smalldatetime keeps minutes, so seconds never take
                ' part in a bound.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] >= convert(smalldatetime, '" + Format(CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
            If fec_fecha_fh_bus.Texto <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] <= convert(smalldatetime, '" + Format(CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If

        ElseIf fec_fecha_fh.Texto <> "" Then
            'filtra en un solo día
            If fec_fecha_fh.Horavalor <> "" Then
                ' With an hour set on the control the two bounds are the same minute, so only rows
                ' stamped in that exact minute match. Example: 10:30 on day D gives D 10:30 for
                ' both bounds.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] >= convert(smalldatetime, '" + Format(CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] <= convert(smalldatetime, '" + Format(CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            Else
                ' Without an hour the lower bound is the control's selected value as it stands,
                ' and the upper bound is moved to 23:59 of the same day by the steps that follow.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] >= convert(smalldatetime, '" + Format(CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                ' Builds the text of the same day at 23:59 so the upper bound covers the whole
                ' day. The value comes from ToShortDateString and is parsed back by Convert.ToDateTime, and
                ' both use the current culture, so the two must agree on the date layout.
                sq = CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                ' The assignment changes the control's own FechaSeleccionada, so the control keeps
                ' the 23:59 time after this call, and the Format on the next line reads the new
                ' value back from the control.
                CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] <= convert(smalldatetime, '" + Format(CType(fec_fecha_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
        ElseIf fec_fecha_fh_bus.Texto <> "" Then
            If fec_fecha_fh_bus.Horavalor <> "" Then
                ' Only the second control is filled: it is treated like a lone first control, its
                ' own value giving both bounds.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] >= convert(smalldatetime, '" + Format(CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] <= convert(smalldatetime, '" + Format(CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] >= convert(smalldatetime, '" + Format(CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                ' Same end-of-day rebuild as for the first control, written into the second
                ' control this time.
                sq = CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fecha_fh] <= convert(smalldatetime, '" + Format(CType(fec_fecha_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
        End If


        ' Suggested dates follow the same range, exact-minute and whole-day rules as the
        ' registration date, on the fechasugerida_fh column; the control names end in _ff while
        ' the column ends in _fh.
        If fec_fechasugerida_ff.Texto <> "" And fec_fechasugerida_ff_bus.Texto <> "" Then
            'filtra entre un rango
            If fec_fechasugerida_ff.Texto <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
            If fec_fechasugerida_ff_bus.Texto <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If

        ElseIf fec_fechasugerida_ff.Texto <> "" Then
            'filtra en un solo día
            If fec_fechasugerida_ff.Horavalor <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                sq = CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
        ElseIf fec_fechasugerida_ff_bus.Texto <> "" Then
            If fec_fechasugerida_ff_bus.Horavalor <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                sq = CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechasugerida_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechasugerida_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
        End If


        'fecha limite
        If fec_fechaLimite_fh.Texto <> "" And fec_fechaLimite_fh_bus.Texto <> "" Then
            'filtra entre un rango
            If fec_fechaLimite_fh.Texto <> "" Then
                ' Limit dates follow the same three cases again, on the fechaLimite_fh column,
                ' with minute-level formatting.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
            If fec_fechaLimite_fh_bus.Texto <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If

        ElseIf fec_fechaLimite_fh.Texto <> "" Then
            'filtra en un solo día
            If fec_fechaLimite_fh.Horavalor <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                sq = CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
        ElseIf fec_fechaLimite_fh_bus.Texto <> "" Then
            If fec_fechaLimite_fh_bus.Horavalor <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] >= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
                sq = CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaLimite_fh] <= convert(smalldatetime, '" + Format(CType(fec_fechaLimite_fh_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy HH:mm") + "',103)"
            End If
        End If

        'FECHA DE CIERRE
        'rango de fechas de cierre
        If fec_fechaCierre_ff.Texto <> "" And fec_fechaCierre_ff_bus.Texto <> "" Then
            'filtra entre un rango
            If fec_fechaCierre_ff.Texto <> "" Then
                ' Closing dates are formatted as "dd/MM/yyyy" with no time part, so every bound
                ' converts to midnight of its day; in a range the upper bound is therefore the
                ' start of the second day.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] >= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
            End If
            If fec_fechaCierre_ff_bus.Texto <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] <= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
            End If

        ElseIf fec_fechaCierre_ff.Texto <> "" Then
            'filtra en un solo día
            If fec_fechaCierre_ff.Horavalor <> "" Then
                ' With an hour set, the date-only format drops it, so both bounds become midnight
                ' of the chosen day.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] >= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] <= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] >= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
                sq = CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                ' The 23:59 written into the control is dropped by the date-only format, so this
                ' upper bound equals the lower bound: midnight of the chosen day.
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] <= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
            End If
        ElseIf fec_fechaCierre_ff_bus.Texto <> "" Then
            If fec_fechaCierre_ff_bus.Horavalor <> "" Then
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] >= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] <= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
            Else
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] >= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
                sq = CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada.ToShortDateString()
                sq += " 23:59"
                CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada = Convert.ToDateTime(sq)
                str_sql_where = str_sql_where + " and [doc_documento_solicitud_fechaCierre_ff] <= convert(smalldatetime, '" + Format(CType(fec_fechaCierre_ff_bus, samm_controles.fechaAvanzada).FechaSeleccionada, "dd/MM/yyyy") + "',103)"
            End If
        End If


        ' Supplier, priority and assigned user use the -1 rule for nothing selected, while the
        ' state lookup below uses "> 0".
        If bus_tercero_proveedor.ValorSeleccionado <> -1 Then
            str_sql_where = str_sql_where & " and [doc_documento_solicitud_id_tercero_proveedor] =" & bus_tercero_proveedor.ValorSeleccionado
        End If

        If bus_prioridadDocumento.ValorSeleccionado <> -1 Then
            str_sql_where = str_sql_where & " and [doc_documento_solicitud_id_prioridadDocumento] =" & bus_prioridadDocumento.ValorSeleccionado
        End If

        'estados
        If bus_estados.ValorSeleccionado > 0 Then
            str_sql_where = str_sql_where & " and [doc_documento_solicitud_id_estadoTipoDocumento] =" & bus_estados.ValorSeleccionado
        End If
        If txt_prefijo.Text <> "" Then
            str_sql_where = str_sql_where + " and [doc_documento_solicitud_prefijo] like '%" + txt_prefijo.Text.Replace("'", "''") + "%'"
        End If

        ' The contact picker returns a comma-separated string of ids rather than one number, so it
        ' is passed through f_str_listaIds before use.
        If busContactos.ValorSeleccionado <> "" Then
            ' If no entry in the list parsed as a number the cleaned string is empty and no
            ' contact condition is added, which avoids an empty IN list.
            Dim str_contactos As String = f_str_listaIds(busContactos.ValorSeleccionado)
            If str_contactos <> "" Then
                ' Keeps documents that have at least one active link (active=1) in
                ' doc_documento_contacto to any of the chosen contacts, matched on the document's
                ' own id column.
                str_sql_where = str_sql_where + " and id in (select id_documento from doc_documento_contacto where active=1 and id_contacto in ( " + str_contactos + "))"
            End If
        End If

        If bus_UsuarioAsignado.ValorSeleccionado <> -1 Then
            str_sql_where = str_sql_where & " and [doc_documento_solicitud_id_usuario_asignado] =" & bus_UsuarioAsignado.ValorSeleccionado
        End If

        Return str_sql_where
    End Function

#End Region

    ''' <summary>
    ''' Rebuilds a comma-separated id list from raw picker text, keeping only entries that parse as
    ''' whole numbers within Long range. Example: " 4, x,7,,99999999999999999999" gives "4,7",
    ''' because blanks, text and values past Long range are dropped. Empty input gives "".
    ''' </summary>
    Private Function f_str_listaIds(ByVal str_valores As String) As String
        Dim lst_ids As New System.Collections.Generic.List(Of String)
        For Each str_valor As String In str_valores.Split(","c)
            Dim lng_id As Long
            If Long.TryParse(str_valor.Trim(), lng_id) Then
                ' Writing each id back with the invariant culture gives only digits and an
                ' optional minus sign, whatever the server culture is.
                lst_ids.Add(lng_id.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        ' Joined with commas and no spaces; duplicates are kept in the order given.
        Return String.Join(",", lst_ids.ToArray())
    End Function

End Class
