Namespace samm_logica

    ''' <summary>Rental rules: the equipment of a rental (equ_detalleAlquiler).</summary>
    Public NotInheritable Class doc_Alquiler

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Links each equipment of the table (columns id_equipo, id_sucursal, fechaDespacho,
        ''' fechaCompDev, valor, valorStandBy, horometro, fechaInicioFactura, ultimaLectura) to the
        ''' stored rental, in rental state 1, with the work order it comes from ("0" = none), and
        ''' records that work order on the rental. Equipment already in this rental is left as is;
        ''' equipment in another rental is refused (equipoNoDisponibleAlquiler). Returns "" or the
        ''' error texts.
        ''' </summary>
        Public Shared Function f_afiliarEquipo(ByVal p_dtt_equipos As DataTable, ByRef p_obj_alquiler As doc_documento_alquiler, ByVal p_int_idUsuario As Integer, ByVal p_str_empresaAlquiler As String, ByVal p_str_licencia As String, ByVal p_str_idOT As String, ByVal p_str_empresa As String, ByVal p_int_idUsuarioActual As Integer, ByVal p_str_licenciaActual As String) As String
            If p_obj_alquiler.a_int_id <= 0 Then Return "El alquiler no está guardado"
            Dim v_str_error As String = ""
            Dim v_int_idOT As Integer = f_int_valor(p_str_idOT)
            Try
                For Each v_row As DataRow In p_dtt_equipos.Rows
                    Dim v_int_equipo As Integer = f_int_valor(v_row("id_equipo"))
                    If v_int_equipo <= 0 Then Continue For
                    Dim v_int_alquilerActual As Integer = Equipo.f_int_alquilerDelEquipo(v_int_equipo, p_str_empresaAlquiler)
                    If v_int_alquilerActual = p_obj_alquiler.a_int_id Then Continue For
                    If v_int_alquilerActual <> 0 Then
                        v_str_error &= Aplicacion.f_str_textoRecurso("res_mensajes", "equipoNoDisponibleAlquiler") & " (" & v_int_equipo & "). "
                        Continue For
                    End If
                    Conexion.f_int_ejecutar(
                        "insert into equ_detalleAlquiler (id_equipo, id_sucursal, fechaDespacho, fechaCompDev, valor, valorStandBy, horometro, fechaInicioFactura, ultimaLectura, " &
                        "`id_documento.alquiler`, `id_documento.ot`, estadoalquiler, eid, uid, active) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, 1, @p11, @p12, 1)",
                        v_int_equipo, f_int_valor(v_row("id_sucursal")), v_row("fechaDespacho"), v_row("fechaCompDev"), v_row("valor"), v_row("valorStandBy"), v_row("horometro"),
                        v_row("fechaInicioFactura"), v_row("ultimaLectura"), p_obj_alquiler.a_int_id, v_int_idOT, f_obj_empresa(p_str_empresaAlquiler), If(p_str_licencia, ""))
                Next
                If v_int_idOT > 0 AndAlso p_obj_alquiler.a_int_id_documento_ot <> v_int_idOT Then
                    p_obj_alquiler.a_int_id_documento_ot = v_int_idOT
                    v_str_error &= p_obj_alquiler.f_strActualizar(Nothing)
                End If
            Catch ex As Exception
                v_str_error &= ex.Message
            End Try
            Return v_str_error
        End Function

    End Class

End Namespace
