Namespace capadatos.samm_datos

    ''' <summary>Link tables (a row per owner and linked id, e.g. doc_documento_contacto): replacing an owner's links.</summary>
    Friend Module mod_enlaces

        ''' <summary>
        ''' Makes the active links of owner p_int_idDueno (column p_str_columnaDueno of table
        ''' p_str_tabla) exactly the ids p_intV_ids (column p_str_columnaEnlace): links not in the
        ''' list get active = 0, ids without an active link get a new row (with company p_str_empresa
        ''' and licence p_str_licencia). One transaction. "" = done, else the error text.
        ''' </summary>
        Friend Function f_str_reemplazarEnlaces(p_str_tabla As String, p_str_columnaDueno As String, p_int_idDueno As Integer, p_str_columnaEnlace As String,
                                                p_intV_ids As IEnumerable(Of Integer), p_str_empresa As String, p_str_licencia As String) As String
            Dim v_lst_ids As List(Of Integer) = If(p_intV_ids, New Integer() {}).Distinct().ToList()
            Dim v_obj_empresa As Object = entidad.f_obj_empresa(p_str_empresa)
            Return entidad.f_str_enTransaccion(Nothing,
                Sub(v_con As MySqlConnection, v_trn As MySqlTransaction)
                    Dim v_dtt As DataTable = Conexion.f_dtt_consultar(v_con, v_trn, "select id, `" & p_str_columnaEnlace & "` as enlace from `" & p_str_tabla & "` where `" & p_str_columnaDueno & "`=@p0 and active=1", p_int_idDueno)
                    Dim v_lst_actuales As New List(Of Integer)
                    For Each v_row As DataRow In v_dtt.Rows
                        Dim v_int_enlace As Integer = Convert.ToInt32(v_row("enlace"), CultureInfo.InvariantCulture)
                        If v_lst_ids.Contains(v_int_enlace) AndAlso Not v_lst_actuales.Contains(v_int_enlace) Then
                            v_lst_actuales.Add(v_int_enlace)
                        Else
                            Conexion.f_int_ejecutar(v_con, v_trn, "update `" & p_str_tabla & "` set active=0 where id=@p0", v_row("id"))
                        End If
                    Next
                    For Each v_int_id As Integer In v_lst_ids
                        If v_lst_actuales.Contains(v_int_id) Then Continue For
                        Conexion.f_int_ejecutar(v_con, v_trn, "insert into `" & p_str_tabla & "` (`" & p_str_columnaDueno & "`, `" & p_str_columnaEnlace & "`, eid, uid, active) values (@p0, @p1, @p2, @p3, 1)",
                                                p_int_idDueno, v_int_id, v_obj_empresa, If(p_str_licencia, ""))
                    Next
                End Sub)
        End Function

    End Module

End Namespace
