Namespace samm_logica

    ''' <summary>Equipment rules: movements and traceability, hour meter, service provider, rentals and the failure tree.</summary>
    Public NotInheritable Class Equipo

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Registers a movement of the equipment: stores the traceability row, taking the
        ''' equipment, third party, branch and state of the equipment where the movement leaves
        ''' them unset. "" = done, else the error text.
        ''' </summary>
        Public Shared Function f_str_regMovimiento(ByVal p_obj_trazabilidad As equ_trazabilidad, ByVal p_obj_equipo As equ_equipo, ByVal p_str_licencia As String, ByVal p_str_empresa As String) As String
            With p_obj_trazabilidad
                If .a_int_id_equipo = 0 Then .a_int_id_equipo = p_obj_equipo.a_int_id
                If .a_int_id_tercero = 0 Then .a_int_id_tercero = p_obj_equipo.a_int_id_tercero
                If .a_int_id_sucursal = 0 Then .a_int_id_sucursal = p_obj_equipo.a_int_id_sucursal
                If .a_int_id_estadoEquipo = 0 Then .a_int_id_estadoEquipo = p_obj_equipo.a_int_id_estadoEquipo
            End With
            Return p_obj_trazabilidad.f_strInsertar(p_str_licencia, p_str_empresa, Nothing)
        End Function

        ''' <summary>True when the catalogue item of the equipment tracks an hour meter.</summary>
        Public Shared Function f_bol_manejaHorometro(ByVal p_int_idCatalogoEquipo As Integer) As Boolean
            If p_int_idCatalogoEquipo <= 0 Then Return False
            Return New cat_catalogo_equipo(p_int_idCatalogoEquipo, -1).a_bol_manejaHorometro
        End Function

        ''' <summary>
        ''' The service provider of the equipment: the provider (id_tercero_servicio) of the
        ''' owner's contract in force today (an end date of 1900 is open); 0 when there is none.
        ''' </summary>
        Public Shared Function f_int_terceroServicio(ByVal p_obj_equipo As equ_equipo) As Integer
            If p_obj_equipo Is Nothing OrElse p_obj_equipo.a_int_id_tercero <= 0 Then Return 0
            Return f_int_valor(Conexion.f_obj_escalar(
                "select id_tercero_servicio from cnt_contrato where active=1 and id_tercero=@p0 and id_tercero_servicio>0 " &
                "and fechaInicio_ff<=@p1 and (fechaFin_ff>=@p1 or fechaFin_ff<=@p2) order by fechaInicio_ff desc, id desc limit 1",
                p_obj_equipo.a_int_id_tercero, Date.Today, entidad.s_dat_fechaVacia))
        End Function

        ''' <summary>The rental the equipment is in now (an active detail row in rental state 1 or 2); 0 when it is free.</summary>
        Public Shared Function f_int_alquilerDelEquipo(ByVal p_int_idEquipo As Integer, ByVal p_str_empresa As String) As Integer
            Return f_int_valor(Conexion.f_obj_escalar(
                "select `id_documento.alquiler` from equ_detalleAlquiler where active=1 and id_equipo=@p0 and estadoalquiler between 1 and 2 order by id desc limit 1",
                p_int_idEquipo))
        End Function

        ''' <summary>
        ''' True when p_int_idFallaPadre may become the parent of p_int_idFalla: no parent (&lt;= 0),
        ''' or a failure that is neither the failure itself nor one of its descendants (that would
        ''' close a loop in the tree).
        ''' </summary>
        Public Shared Function f_bol_validarAgregadoFallaPadre(ByVal p_int_idFallaPadre As Integer, ByVal p_int_idFalla As Integer, ByVal p_str_empresa As String) As Boolean
            If p_int_idFallaPadre <= 0 Then Return True
            Dim v_hsh_vistos As New HashSet(Of Integer)
            Dim v_int_actual As Integer = p_int_idFallaPadre
            While v_int_actual > 0 AndAlso v_hsh_vistos.Add(v_int_actual)
                If v_int_actual = p_int_idFalla Then Return False
                v_int_actual = f_int_valor(Conexion.f_obj_escalar("select id_falla from equ_falla where id=@p0", v_int_actual))
            End While
            Return True
        End Function

        ''' <summary>
        ''' "" when the reading is accepted for the equipment at that date: a number not below any
        ''' reading taken up to that date and not above any reading taken after it (traceability
        ''' rows and the equipment's last reading). Otherwise the reason.
        ''' </summary>
        Public Shared Function f_str_horometroValido(ByVal p_str_horometro As String, ByVal p_int_idEquipo As Integer, ByVal p_dat_fecha As Date) As String
            Dim v_dbl_horometro As Double
            If Not Double.TryParse(If(p_str_horometro, "").Trim(), NumberStyles.Float, CultureInfo.CurrentCulture, v_dbl_horometro) OrElse v_dbl_horometro < 0 Then
                Return "El horómetro '" & p_str_horometro & "' no es un número válido"
            End If
            Dim v_obj_equipo As New equ_equipo(p_int_idEquipo, -1)
            Dim v_dbl_anterior As Double = 0
            Dim v_dbl_posterior As Double = Double.MaxValue
            If v_obj_equipo.a_int_id > 0 Then
                If v_obj_equipo.a_dat_ultimaLectura_fh <= p_dat_fecha Then
                    v_dbl_anterior = v_obj_equipo.a_dbl_horometroActual
                Else
                    v_dbl_posterior = v_obj_equipo.a_dbl_horometroActual
                End If
            End If
            Dim v_dtt As DataTable = Conexion.f_dtt_consultar(
                "select max(case when fecha_ff<=@p1 then horometro end) as anterior, min(case when fecha_ff>@p1 then horometro end) as posterior " &
                "from equ_trazabilidad where active=1 and horometro>0 and id_equipo=@p0", p_int_idEquipo, p_dat_fecha)
            If Not TypeOf v_dtt.Rows(0)("anterior") Is DBNull Then v_dbl_anterior = Math.Max(v_dbl_anterior, Convert.ToDouble(v_dtt.Rows(0)("anterior")))
            If Not TypeOf v_dtt.Rows(0)("posterior") Is DBNull Then v_dbl_posterior = Math.Min(v_dbl_posterior, Convert.ToDouble(v_dtt.Rows(0)("posterior")))
            If v_dbl_horometro < v_dbl_anterior Then Return "El horómetro " & v_dbl_horometro & " es menor que la lectura anterior (" & v_dbl_anterior & ")"
            If v_dbl_horometro > v_dbl_posterior Then Return "El horómetro " & v_dbl_horometro & " es mayor que una lectura posterior (" & v_dbl_posterior & ")"
            Return ""
        End Function

        ''' <summary>
        ''' Records a manual hour-meter reading of the equipment against a document (a traceability
        ''' row of type tr_contadorManual, stamped with the equipment's company and licence) and,
        ''' when it is the latest reading, makes it the equipment's current one. "" = done, else
        ''' the error text.
        ''' </summary>
        Public Shared Function f_str_actualizarHorometro(ByVal p_int_idEquipo As Integer, ByVal p_int_idReporteTecnico As Integer, ByVal p_dbl_horometro As Double, ByVal p_dat_fecha As Date, ByVal p_int_idUsuario As Integer, ByVal p_int_idDocumento As Integer) As String
            Dim v_obj_equipo As New equ_equipo(p_int_idEquipo, p_int_idUsuario)
            If v_obj_equipo.a_int_id = 0 Then Return "El equipo " & p_int_idEquipo & " no existe"
            Dim v_obj_trazabilidad As New equ_trazabilidad(p_int_idUsuario)
            With v_obj_trazabilidad
                .a_int_id_equipo = p_int_idEquipo
                .a_int_id_documento = p_int_idDocumento
                .a_int_id_reporteTecnico = p_int_idReporteTecnico
                .a_dbl_horometro = p_dbl_horometro
                .a_dat_fecha_ff = p_dat_fecha
                .a_int_id_tipoTrazabilidad = enu_trazabilidad.tr_contadorManual
                .a_int_id_tercero = v_obj_equipo.a_int_id_tercero
                .a_int_id_sucursal = v_obj_equipo.a_int_id_sucursal
                .a_int_id_estadoEquipo = v_obj_equipo.a_int_id_estadoEquipo
            End With
            Dim v_str_error As String = v_obj_trazabilidad.f_strInsertar(v_obj_equipo.f_str_getUid(), f_str_empresaDe("equ_equipo", p_int_idEquipo), Nothing)
            If v_str_error <> "" Then Return v_str_error
            If p_dat_fecha >= v_obj_equipo.a_dat_ultimaLectura_fh Then
                v_obj_equipo.a_dbl_horometroActual = p_dbl_horometro
                v_obj_equipo.a_dat_ultimaLectura_fh = p_dat_fecha
                Return v_obj_equipo.f_strActualizar(Nothing)
            End If
            Return ""
        End Function

        ''' <summary>Points the traceability rows of the document at its (new) equipment and branch. "" = done, else the error text.</summary>
        Public Shared Function f_str_actualizarTrazabilidadDocumento(ByVal p_int_idDocumento As Integer, ByVal p_int_idEquipo As Integer, ByVal p_int_idSucursal As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String, ByVal p_int_idUsuario As Integer) As String
            Try
                Conexion.f_int_ejecutar("update equ_trazabilidad set id_equipo=@p1, id_sucursal=@p2 where id_documento=@p0 and active=1", p_int_idDocumento, p_int_idEquipo, p_int_idSucursal)
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
