Namespace samm_logica

    ''' <summary>Third-party rules: NIT uniqueness, contacts and users, first quotation, price lists.</summary>
    Public Class Tercero

        Public Sub New()
        End Sub

        ''' <summary>
        ''' "" when no other third party (other than p_int_idTercero) has the NIT; otherwise the
        ''' names of those that have it. Only active third parties count unless
        ''' p_bol_incluirInactivos. An empty NIT is never a duplicate.
        ''' </summary>
        Public Shared Function f_str_nitExistente(ByVal p_int_idTercero As Integer, ByVal p_str_nit As String, ByVal p_str_empresa As String, ByVal p_bol_incluirInactivos As Boolean) As String
            If If(p_str_nit, "").Trim() = "" Then Return ""
            Dim v_str_sql As String = "select tercero from ter_tercero where tercero_nit=@p0 and id<>@p1"
            If Not p_bol_incluirInactivos Then v_str_sql &= " and active=1"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and eid=@p2"
            Dim v_dtt As DataTable = Conexion.f_dtt_consultar(v_str_sql & " order by id", p_str_nit.Trim(), p_int_idTercero, f_obj_empresa(p_str_empresa))
            Return Miscelanea.f_str_campoToComas(v_dtt, "tercero", ", ")
        End Function

        ''' <summary>
        ''' Makes sure the (service provider) third party has a contact with a login. When none of
        ''' its active contacts has one, a user with the first provider profile is created (named
        ''' after the third party's code, else its NIT) and set as the login of its first contact
        ''' without one, or of a new contact. Returns "" when nothing had to be created, else the
        ''' new user name (or why it could not be created).
        ''' </summary>
        Public Shared Function f_str_validarContacto(ByVal p_int_idTercero As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String, ByVal p_int_idUsuario As Integer) As String
            If p_int_idTercero <= 0 Then Return ""
            If f_int_valor(Conexion.f_obj_escalar("select count(*) from ter_contacto where active=1 and id_tercero=@p0 and id_usuario>0", p_int_idTercero)) > 0 Then Return ""
            Dim v_obj_tercero As New ter_tercero(p_int_idTercero, p_int_idUsuario)
            If v_obj_tercero.a_int_id = 0 Then Return "El tercero " & p_int_idTercero & " no existe"
            Dim v_int_perfil As Integer = f_int_valor(Conexion.f_obj_escalar("select id from seg_perfil where active=1 and paraProveedor=1 order by id limit 1"))
            If v_int_perfil = 0 Then Return "No hay un perfil para proveedores: no se creó el usuario de " & v_obj_tercero.a_str_tercero
            Try
                Dim v_str_usuario As String = If(v_obj_tercero.a_str_tercero_codigo.Trim() <> "", v_obj_tercero.a_str_tercero_codigo.Trim(), v_obj_tercero.a_str_tercero_nit.Trim())
                If v_str_usuario = "" OrElse f_int_valor(Conexion.f_obj_escalar("select count(*) from seg_usuario where usuario=@p0", v_str_usuario)) > 0 Then
                    v_str_usuario = If(v_str_usuario = "", "tercero", v_str_usuario) & "_" & p_int_idTercero
                End If
                Dim v_obj_usuario As New seg_usuario(0, p_int_idUsuario)
                v_obj_usuario.a_str_usuario = v_str_usuario
                v_obj_usuario.a_str_nombre = v_obj_tercero.a_str_tercero
                v_obj_usuario.a_str_email = v_obj_tercero.a_str_email
                v_obj_usuario.a_int_id_perfil = v_int_perfil
                v_obj_usuario.a_bol_habilitado = True
                Dim v_str_error As String = v_obj_usuario.f_strInsertar(p_str_licencia, p_str_empresa, Nothing)
                If v_str_error <> "" Then Return v_str_error
                Dim v_int_contacto As Integer = f_int_valor(Conexion.f_obj_escalar("select id from ter_contacto where active=1 and id_tercero=@p0 and id_usuario=0 order by id limit 1", p_int_idTercero))
                If v_int_contacto > 0 Then
                    Conexion.f_int_ejecutar("update ter_contacto set id_usuario=@p1 where id=@p0", v_int_contacto, v_obj_usuario.a_int_id)
                Else
                    s_insertarContacto(v_obj_tercero, v_obj_usuario.a_int_id, p_str_empresa, p_str_licencia)
                End If
                Return v_str_usuario
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>
        ''' Creates the contact of a new client from its own data (contact name, else its name;
        ''' phone, fax, e-mail, address), with no login, stamped like the client. "" = done, else
        ''' the error text.
        ''' </summary>
        Public Shared Function f_str_crearContactoParaCliente(ByVal p_obj_tercero As ter_tercero, ByVal p_obj_usuarioCreador As seg_usuario, Optional ByVal p_trn As System.Data.Common.DbTransaction = Nothing) As String
            Try
                s_insertarContacto(p_obj_tercero, 0, f_str_empresaDe("ter_tercero", p_obj_tercero.a_int_id), p_obj_tercero.f_str_getUid())
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Private Shared Sub s_insertarContacto(ByVal p_obj_tercero As ter_tercero, ByVal p_int_idUsuarioLogin As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String)
            Conexion.f_int_ejecutar("insert into ter_contacto (contacto, telefono, fax, email, direccion, id_tercero, id_usuario, eid, uid, active) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, 1)",
                                    If(p_obj_tercero.a_str_contacto.Trim() <> "", p_obj_tercero.a_str_contacto, p_obj_tercero.a_str_tercero),
                                    p_obj_tercero.a_str_telefono, p_obj_tercero.a_str_fax, p_obj_tercero.a_str_email, p_obj_tercero.a_str_direccion,
                                    p_obj_tercero.a_int_id, p_int_idUsuarioLogin, f_obj_empresa(p_str_empresa), If(p_str_licencia, ""))
        End Sub

        ''' <summary>
        ''' Creates the first quotation of a new prospect, of the given quotation subtype, in the
        ''' subtype's initial state and dated now, assigned to the user. Returns its id; 0 when no
        ''' subtype was picked or the insert failed.
        ''' </summary>
        Public Shared Function f_str_crearDocumento(ByVal p_obj_tercero As ter_tercero, ByVal p_int_idSubtipo As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_licencia As String, ByVal p_str_empresa As String) As Integer
            If p_int_idSubtipo <= 0 OrElse p_obj_tercero.a_int_id <= 0 Then Return 0
            Dim v_obj_subtipo As New doc_subtipoDocumento(p_int_idSubtipo, p_int_idUsuario)
            If v_obj_subtipo.a_int_id = 0 Then Return 0
            Dim v_obj_cotizacion As New doc_documento_cotizacion(0, p_int_idUsuario)
            With v_obj_cotizacion
                .a_int_id_subtipoDocumento = p_int_idSubtipo
                .a_str_prefijo = v_obj_subtipo.a_str_prefijo
                .a_int_id_tercero_cliente = p_obj_tercero.a_int_id
                .a_int_id_usuario_asignado = p_int_idUsuario
                .a_dat_fecha_fh = Now
                .a_dat_fechaSugerida_fh = Now
                .a_dat_fechaLimite_fh = Now
                .a_int_id_estadoTipoDocumento = Documento.f_int_estadoInicial(p_int_idSubtipo, p_str_empresa)
            End With
            If v_obj_cotizacion.f_strInsertar(p_str_licencia, p_str_empresa, Nothing) <> "" Then Return 0
            Return v_obj_cotizacion.a_int_id
        End Function

        ''' <summary>
        ''' Sets the price lists of the third party to those of the comma list: links not in the
        ''' list are disabled, listed ones without an active link are added. "" = done, else the
        ''' error text.
        ''' </summary>
        Public Function f_str_asignarListasTercero(ByVal p_int_idTercero As Integer, ByVal p_str_listas As String, ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String) As String
            Try
                Dim v_intV_listas As Integer() = Miscelanea.f_intV_crearLista(p_str_listas)
                Dim v_dtt_actuales As DataTable = Conexion.f_dtt_consultar("select id, id_listaPrecio from ter_tercero_listaPrecio where active=1 and id_tercero=@p0", p_int_idTercero)
                Dim v_hsh_actuales As New HashSet(Of Integer)
                For Each v_row As DataRow In v_dtt_actuales.Rows
                    Dim v_int_lista As Integer = f_int_valor(v_row("id_listaPrecio"))
                    If v_intV_listas.Contains(v_int_lista) Then
                        v_hsh_actuales.Add(v_int_lista)
                    Else
                        Conexion.f_int_ejecutar("update ter_tercero_listaPrecio set active=0 where id=@p0", v_row("id"))
                    End If
                Next
                For Each v_int_lista As Integer In v_intV_listas.Distinct()
                    If v_hsh_actuales.Contains(v_int_lista) Then Continue For
                    Conexion.f_int_ejecutar("insert into ter_tercero_listaPrecio (id_tercero, id_listaPrecio, eid, uid, active) values (@p0, @p1, @p2, @p3, 1)",
                                            p_int_idTercero, v_int_lista, f_obj_empresa(p_str_empresa), If(p_str_licencia, ""))
                Next
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
