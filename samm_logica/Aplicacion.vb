Namespace samm_logica

    ''' <summary>
    ''' Application services: record locks, copy of intermediate rows when duplicating, company
    ''' scope of tables, general parameters, resources and a few client-side settings.
    ''' </summary>
    Public NotInheritable Class Aplicacion

        Private Sub New()
        End Sub

        Private Shared ReadOnly s_dic_recursos As New Dictionary(Of String, System.Resources.ResourceManager)()

        ''' <summary>
        ''' True when the record with this uid may be edited: no active lock (a pending or approved
        ''' transaction, or a record taken by another user) is held on it in seg_bloqueoRegistro
        ''' for this table. A record that was never stored (empty uid, e.g. a draft) is editable.
        ''' </summary>
        Public Shared Function f_bol_registroEditable(ByVal p_str_uid As String, ByVal p_str_tabla As String) As Boolean
            If String.IsNullOrEmpty(p_str_uid) Then Return True
            Dim v_obj As Object = Conexion.f_obj_escalar("select count(*) from seg_bloqueoRegistro where active=1 and tabla=@p0 and uid_registro=@p1", p_str_tabla, p_str_uid)
            Return f_int_valor(v_obj) = 0
        End Function

        ''' <summary>
        ''' Copies the active rows of the intermediate tables of p_str_tabla that point at the source
        ''' record so that they point at the new one. The intermediate tables of "seg_perfil" are
        ''' the tables named seg_perfil_* with a column id_perfil (e.g. seg_perfil_subtipoDocumento);
        ''' a sub-table such as "doc_documento.entrada" shares the id of doc_documento, so its
        ''' intermediates are doc_documento_* with id_documento. The copies take the given company
        ''' (when there is one) and licence. "" = done, else the error text.
        ''' </summary>
        Public Shared Function f_str_duplicarRegistroEnIntermedias(ByVal p_str_tabla As String, ByVal p_int_idOrigen As Integer, ByVal p_int_idNuevo As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String) As String
            If p_int_idOrigen <= 0 OrElse p_int_idNuevo <= 0 Then Return "Sin registro origen o nuevo para duplicar (" & p_int_idOrigen & ", " & p_int_idNuevo & ")"
            Try
                Dim v_str_base As String = p_str_tabla.Split("."c)(0)
                Dim v_str_columna As String = "id_" & v_str_base.Substring(v_str_base.IndexOf("_"c) + 1)
                Dim v_dtt_tablas As DataTable = Conexion.f_dtt_consultar(
                    "select c.table_name as tabla from information_schema.columns c join information_schema.tables t on t.table_schema=c.table_schema and t.table_name=c.table_name " &
                    "where c.table_schema=database() and t.table_type='BASE TABLE' and c.column_name=@p0", v_str_columna)
                For Each v_row As DataRow In v_dtt_tablas.Rows
                    Dim v_str_intermedia As String = CStr(v_row("tabla"))
                    If Not v_str_intermedia.StartsWith(v_str_base & "_", StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim v_dtt_columnas As DataTable = Conexion.f_dtt_consultar(
                        "select column_name as columna from information_schema.columns where table_schema=database() and table_name=@p0 order by ordinal_position", v_str_intermedia)
                    Dim v_lst_columnas As New List(Of String)
                    Dim v_lst_valores As New List(Of String)
                    For Each v_rowCol As DataRow In v_dtt_columnas.Rows
                        Dim v_str_col As String = CStr(v_rowCol("columna"))
                        Select Case v_str_col.ToLowerInvariant()
                            Case "id"
                                Continue For
                            Case v_str_columna.ToLowerInvariant()
                                v_lst_valores.Add("@p1")
                            Case "eid"
                                v_lst_valores.Add(If(String.IsNullOrEmpty(p_str_empresa), "`eid`", "@p2"))
                            Case "uid"
                                v_lst_valores.Add("@p3")
                            Case Else
                                v_lst_valores.Add("`" & v_str_col & "`")
                        End Select
                        v_lst_columnas.Add("`" & v_str_col & "`")
                    Next
                    Conexion.f_int_ejecutar("insert into `" & v_str_intermedia & "` (" & String.Join(", ", v_lst_columnas) & ") select " & String.Join(", ", v_lst_valores) &
                                            " from `" & v_str_intermedia & "` where `" & v_str_columna & "`=@p0 and active=1",
                                            p_int_idOrigen, p_int_idNuevo, f_obj_empresa(p_str_empresa), If(p_str_licencia, ""))
                Next
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>
        ''' True for a child user: an end user hanging off a client or provider account, i.e. a
        ''' user whose profile is for clients or providers and who is the login of an active
        ''' contact of a third party.
        ''' </summary>
        Public Shared Function f_bol_usuarioHijo(ByVal p_int_idUsuario As Integer) As Boolean
            Dim v_obj As Object = Conexion.f_obj_escalar(
                "select count(*) from seg_usuario u join seg_perfil p on p.id=u.id_perfil " &
                "where u.id=@p0 and (p.paraCliente=1 or p.paraProveedor=1) " &
                "and exists (select 1 from ter_contacto c where c.id_usuario=u.id and c.active=1)", p_int_idUsuario)
            Return f_int_valor(v_obj) > 0
        End Function

        ''' <summary>Version of the application (this assembly), appended to script URLs so browsers reload them when it changes.</summary>
        Public Shared Function f_str_version() As String
            Return GetType(Aplicacion).Assembly.GetName().Version.ToString()
        End Function

        ''' <summary>The decimal separator a numeric box accepts (the current culture's).</summary>
        Public Shared Function f_str_validarCaracteres() As String
            Return CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        End Function

        ''' <summary>
        ''' True when the rows of the table belong to one company each (queries are then limited to
        ''' the current company). Tables listed in gen_tablaEmpresa with multiempresa=0 are shared
        ''' by all companies; every other table is per company.
        ''' </summary>
        Public Shared Function f_bol_tablaMultiempresa(ByVal p_str_tabla As String) As Boolean
            Dim v_obj As Object = Conexion.f_obj_escalar("select multiempresa from gen_tablaEmpresa where active=1 and tabla=@p0", p_str_tabla)
            If v_obj Is Nothing OrElse TypeOf v_obj Is DBNull Then Return True
            Return f_bol_valor(v_obj)
        End Function

        ''' <summary>Value of a general parameter (gen_config) of a module, for the company when one is given; "" when it is not set.</summary>
        Public Shared Function f_str_parametroGeneral(ByVal p_str_config As String, ByVal p_str_modulo As String, ByVal p_str_empresa As String) As String
            Dim v_str_sql As String = "select valor from gen_config where active=1 and config=@p0 and modulo=@p1"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and eid=@p2"
            Dim v_obj As Object = Conexion.f_obj_escalar(v_str_sql & " order by id limit 1", p_str_config, p_str_modulo, f_obj_empresa(p_str_empresa))
            If v_obj Is Nothing OrElse TypeOf v_obj Is DBNull Then Return ""
            Return Convert.ToString(v_obj, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Text of a key of a global resource file (Resources.&lt;archivo&gt; of project recursos); "" when the key is missing.</summary>
        Public Shared Function f_str_textoRecurso(ByVal p_str_archivo As String, ByVal p_str_clave As String) As String
            Dim v_rm As System.Resources.ResourceManager = Nothing
            SyncLock s_dic_recursos
                If Not s_dic_recursos.TryGetValue(p_str_archivo, v_rm) Then
                    v_rm = New System.Resources.ResourceManager("Resources." & p_str_archivo, GetType(Global.Resources.res_mensajes).Assembly)
                    s_dic_recursos(p_str_archivo) = v_rm
                End If
            End SyncLock
            Return If(v_rm.GetString(p_str_clave), "")
        End Function

    End Class

End Namespace
