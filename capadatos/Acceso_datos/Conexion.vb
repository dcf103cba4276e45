Namespace capadatos.Acceso_datos

    ''' <summary>
    ''' The one query path to the database: opens the connection (SQL Server dialect mode), adapts
    ''' the few SQL Server forms MariaDB does not read, and runs SQL with its values as parameters
    ''' (@p0, @p1, ...).
    ''' </summary>
    Public Class Conexion

        Private Const c_str_cadenaPorDefecto As String = "Server=127.0.0.1;Port=33061;Database=samm;User ID=samm;Password=samm;Allow User Variables=true;Convert Zero Datetime=true"

        Private Shared s_str_cadenaConexion As String = ""

        ''' <summary>Connection string: the one set here; else env SAMM_DB; else (net48) Web.config connectionStrings "samm".</summary>
        Public Shared Property CadenaConexion As String
            Get
                If s_str_cadenaConexion <> "" Then Return s_str_cadenaConexion
                Dim v_str_env As String = Environment.GetEnvironmentVariable("SAMM_DB")
                If Not String.IsNullOrEmpty(v_str_env) Then Return v_str_env
#If NETFRAMEWORK Then
                Dim v_obj_cs As System.Configuration.ConnectionStringSettings = System.Configuration.ConfigurationManager.ConnectionStrings("samm")
                If v_obj_cs IsNot Nothing AndAlso Not String.IsNullOrEmpty(v_obj_cs.ConnectionString) Then Return v_obj_cs.ConnectionString
#End If
                Return c_str_cadenaPorDefecto
            End Get
            Set(value As String)
                s_str_cadenaConexion = If(value, "")
            End Set
        End Property

        ''' <summary>Opens a connection and sets sql_mode='MSSQL' on it.</summary>
        Public Shared Function f_con_abrir() As MySqlConnection
            Dim v_con As New MySqlConnection(CadenaConexion)
            v_con.Open()
            Try
                Using v_cmd As New MySqlCommand("SET SESSION sql_mode='MSSQL'", v_con)
                    v_cmd.ExecuteNonQuery()
                End Using
            Catch
                v_con.Dispose()
                Throw
            End Try
            Return v_con
        End Function

        Private Shared ReadOnly s_rgx_convert As New Regex("convert\s*\(\s*smalldatetime\s*,\s*'([^']*)'\s*,\s*103\s*\)", RegexOptions.IgnoreCase)
        Private Shared ReadOnly s_rgx_top As New Regex("\bselect(\s+distinct)?\s+top\s+(\d+)\s+", RegexOptions.IgnoreCase)
        Private Shared ReadOnly s_rgx_flag As New Regex("(=|<>)\s*'(true|false)'", RegexOptions.IgnoreCase)
        ' A string literal or a parenthesised group (its literals skipped); a chain of them joined by +.
        Private Const c_str_operando As String = "'(?:[^']|'')*'|\((?>[^()']+|'(?:[^']|'')*'|(?<d>\()|(?<-d>\)))*(?(d)(?!))\)"
        Private Shared ReadOnly s_rgx_operando As New Regex(c_str_operando)
        Private Shared ReadOnly s_rgx_concatenacion As New Regex("(?:" & c_str_operando & ")(?:\s*\+\s*(?:" & c_str_operando & "))*")
        Private Shared ReadOnly s_strV_formatosFecha As String() = {"dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy HH:mm", "dd/MM/yyyy", "d/M/yyyy HH:mm:ss", "d/M/yyyy H:mm", "d/M/yyyy HH:mm", "d/M/yyyy"}

        ''' <summary>
        ''' The only rewrite of given SQL: convert(smalldatetime,'dd/MM/yyyy[ HH:mm]',103) becomes
        ''' STR_TO_DATE; "top N" in a select list becomes LIMIT N at the end of that select;
        ''' a flag compared with 'True'/'False' is compared with 1/0; string literals and
        ''' sub-selects joined by + ('%'+(select ...)+'%') become concat(...).
        ''' </summary>
        Public Shared Function f_str_adaptarSql(p_str_sql As String) As String
            If String.IsNullOrEmpty(p_str_sql) Then Return p_str_sql
            Dim v_str_sql As String = s_rgx_convert.Replace(p_str_sql, AddressOf f_str_convertirFecha)
            v_str_sql = f_str_topALimit(v_str_sql)
            v_str_sql = s_rgx_flag.Replace(v_str_sql, Function(m As Match) m.Groups(1).Value & " " & If(m.Groups(2).Value.ToLowerInvariant() = "true", "1", "0"))
            Return s_rgx_concatenacion.Replace(v_str_sql, AddressOf f_str_concatenar)
        End Function

        ' A chain with a string literal among its operands is a string concatenation in T-SQL;
        ' the insides of parenthesised operands are adapted too.
        Private Shared Function f_str_concatenar(p_mat As Match) As String
            Dim v_lst As New List(Of String)
            For Each v_mat As Match In s_rgx_operando.Matches(p_mat.Value)
                Dim v_str As String = v_mat.Value
                If v_str.StartsWith("(") Then v_str = "(" & s_rgx_concatenacion.Replace(v_str.Substring(1, v_str.Length - 2), AddressOf f_str_concatenar) & ")"
                v_lst.Add(v_str)
            Next
            If v_lst.Count = 1 Then Return v_lst(0)
            If Not v_lst.Exists(Function(o) o.StartsWith("'")) Then Return String.Join(" + ", v_lst)
            Return "concat(" & String.Join(", ", v_lst) & ")"
        End Function

        Private Shared Function f_str_convertirFecha(p_mat As Match) As String
            Dim v_str_texto As String = p_mat.Groups(1).Value.Trim().Replace("-", "/").Replace(".", "/")
            Dim v_dat As Date
            If Not Date.TryParseExact(v_str_texto, s_strV_formatosFecha, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, v_dat) Then
                Return p_mat.Value
            End If
            If v_str_texto.Contains(":") Then
                Return "STR_TO_DATE('" & v_dat.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "','%d/%m/%Y %H:%i:%s')"
            End If
            Return "STR_TO_DATE('" & v_dat.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "','%d/%m/%Y')"
        End Function

        ' Removes "top N" after each select and appends " LIMIT N" where that select ends: at the
        ' parenthesis closing its sub-select, or at the end of the text (quotes are skipped).
        Private Shared Function f_str_topALimit(p_str_sql As String) As String
            Dim v_str_sql As String = p_str_sql
            Dim v_mat As Match = s_rgx_top.Match(v_str_sql)
            While v_mat.Success
                Dim v_str_inicio As String = "select" & v_mat.Groups(1).Value & " "
                Dim v_str_limite As String = " LIMIT " & v_mat.Groups(2).Value
                Dim v_int_desde As Integer = v_mat.Index + v_str_inicio.Length
                v_str_sql = v_str_sql.Substring(0, v_mat.Index) & v_str_inicio & v_str_sql.Substring(v_mat.Index + v_mat.Length)
                Dim v_int_fin As Integer = v_str_sql.Length
                Dim v_int_nivel As Integer = 0
                Dim v_bol_comilla As Boolean = False
                For i As Integer = v_int_desde To v_str_sql.Length - 1
                    Dim c As Char = v_str_sql(i)
                    If v_bol_comilla Then
                        If c = "'"c Then v_bol_comilla = False
                    ElseIf c = "'"c Then
                        v_bol_comilla = True
                    ElseIf c = "("c Then
                        v_int_nivel += 1
                    ElseIf c = ")"c Then
                        If v_int_nivel = 0 Then
                            v_int_fin = i
                            Exit For
                        End If
                        v_int_nivel -= 1
                    End If
                Next
                v_str_sql = v_str_sql.Substring(0, v_int_fin).TrimEnd() & v_str_limite & " " & v_str_sql.Substring(v_int_fin)
                v_mat = s_rgx_top.Match(v_str_sql)
            End While
            Return v_str_sql
        End Function

        Private Shared Function f_cmd_crear(p_con As MySqlConnection, p_trn As MySqlTransaction, p_str_sql As String, p_obj_valores() As Object) As MySqlCommand
            Dim v_cmd As New MySqlCommand(f_str_adaptarSql(p_str_sql), p_con, p_trn)
            If p_obj_valores IsNot Nothing Then
                For i As Integer = 0 To p_obj_valores.Length - 1
                    Dim v_obj As Object = p_obj_valores(i)
                    v_cmd.Parameters.AddWithValue("@p" & i.ToString(CultureInfo.InvariantCulture), If(v_obj Is Nothing, DBNull.Value, v_obj))
                Next
            End If
            Return v_cmd
        End Function

        ''' <summary>Runs a query and returns its rows.</summary>
        Public Shared Function f_dtt_consultar(p_str_sql As String, ParamArray p_obj_valores() As Object) As DataTable
            Using v_con As MySqlConnection = f_con_abrir()
                Return f_dtt_consultar(v_con, Nothing, p_str_sql, p_obj_valores)
            End Using
        End Function

        ''' <summary>Runs a query on an open connection (and transaction, if any).</summary>
        Friend Shared Function f_dtt_consultar(p_con As MySqlConnection, p_trn As MySqlTransaction, p_str_sql As String, ParamArray p_obj_valores() As Object) As DataTable
            Using v_cmd As MySqlCommand = f_cmd_crear(p_con, p_trn, p_str_sql, p_obj_valores)
                Using v_dap As New MySqlDataAdapter(v_cmd)
                    Dim v_dtt As New DataTable()
                    v_dap.Fill(v_dtt)
                    Return v_dtt
                End Using
            End Using
        End Function

        ''' <summary>Runs a query and returns the first column of the first row (Nothing if none).</summary>
        Public Shared Function f_obj_escalar(p_str_sql As String, ParamArray p_obj_valores() As Object) As Object
            Using v_con As MySqlConnection = f_con_abrir()
                Return f_obj_escalar(v_con, Nothing, p_str_sql, p_obj_valores)
            End Using
        End Function

        Friend Shared Function f_obj_escalar(p_con As MySqlConnection, p_trn As MySqlTransaction, p_str_sql As String, ParamArray p_obj_valores() As Object) As Object
            Using v_cmd As MySqlCommand = f_cmd_crear(p_con, p_trn, p_str_sql, p_obj_valores)
                Return v_cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>Runs a statement and returns the number of rows it touched.</summary>
        Public Shared Function f_int_ejecutar(p_str_sql As String, ParamArray p_obj_valores() As Object) As Integer
            Using v_con As MySqlConnection = f_con_abrir()
                Return f_int_ejecutar(v_con, Nothing, p_str_sql, p_obj_valores)
            End Using
        End Function

        Friend Shared Function f_int_ejecutar(p_con As MySqlConnection, p_trn As MySqlTransaction, p_str_sql As String, ParamArray p_obj_valores() As Object) As Integer
            Using v_cmd As MySqlCommand = f_cmd_crear(p_con, p_trn, p_str_sql, p_obj_valores)
                Return v_cmd.ExecuteNonQuery()
            End Using
        End Function

    End Class

End Namespace
