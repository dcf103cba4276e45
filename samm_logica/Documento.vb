Namespace samm_logica

    ''' <summary>Document workflow rules: deadline, initial state, flow between subtypes, mandatory attributes, contacts.</summary>
    Public Class Documento

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Deadline of a document: its date plus the response time (hours) of the priority. A
        ''' priority that does not exist (e.g. -1, nothing picked) adds nothing. The equipment does
        ''' not change it.
        ''' </summary>
        Public Shared Function f_dat_fechaLimite(ByVal p_int_idPrioridad As Integer, ByVal p_dat_fecha As Date, ByVal p_obj_equipo As equ_equipo) As Date
            Dim v_obj_prioridad As New doc_prioridadDocumento(p_int_idPrioridad, -1)
            Return p_dat_fecha.AddHours(v_obj_prioridad.a_int_tiempoRespuesta)
        End Function

        ''' <summary>
        ''' The state a new document of the subtype starts in: the state coded "NUE" of the
        ''' subtype's document type, else that type's first state. A subtype that does not exist
        ''' (enu_subTipoDocumento.Inicio = 0) uses the states of type 0. 0 when there is none.
        ''' </summary>
        Public Shared Function f_int_estadoInicial(ByVal p_int_idSubtipo As Integer, ByVal p_str_empresa As String) As Integer
            Dim v_str_sql As String = "select e.id from doc_estadoTipoDocumento e where e.active=1 " &
                "and e.id_tipoDocumento=coalesce((select s.id_tipoDocumento from doc_subtipoDocumento s where s.id=@p0), 0)"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and e.eid=@p1"
            v_str_sql &= " order by case when e.estadoTipoDocumento_codigo='NUE' then 0 else 1 end, e.id limit 1"
            Return f_int_valor(Conexion.f_obj_escalar(v_str_sql, p_int_idSubtipo, f_obj_empresa(p_str_empresa)))
        End Function

        ''' <summary>
        ''' Whether the document flow allows creating the destination subtype from the origin
        ''' (subtype, state): Inhabilitar (-1) when doc_flujoDocumento has no such step, else
        ''' Replicar or NoReplicar as the step's replicarItems says. A document with no origin
        ''' uses origin (0, 0), the steps that create a subtype from nothing.
        ''' </summary>
        Public Shared Function f_int_validaReplicarItemsEnFlujoDocumento(ByVal p_int_idSubtipoOrigen As Integer, ByVal p_int_idEstadoOrigen As Integer, ByVal p_int_idSubtipoDestino As Integer, ByVal p_str_empresa As String) As Integer
            Dim v_str_sql As String = "select * from doc_flujoDocumento where active=1 and id_subtipoDocumento_origen=@p0 and id_estadoTipoDocumento_origen=@p1 and id_subtipoDocumento_destino=@p2"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and eid=@p3"
            Dim v_dtt As DataTable = Conexion.f_dtt_consultar(v_str_sql & " order by id", p_int_idSubtipoOrigen, p_int_idEstadoOrigen, p_int_idSubtipoDestino, f_obj_empresa(p_str_empresa))
            If v_dtt.Rows.Count = 0 Then Return enu_replicarItems.Inhabilitar
            If v_dtt.Columns.Contains("replicarItems") AndAlso f_bol_valor(v_dtt.Rows(0)("replicarItems")) Then Return enu_replicarItems.Replicar
            Return enu_replicarItems.NoReplicar
        End Function

        ''' <summary>True when the subtype has mandatory attributes (doc_atributoSubtipoDocumento), which are filled in a later step before the document is stored.</summary>
        Public Shared Function f_bol_documentoConAtributosObligatorios(ByVal p_int_idSubtipo As Integer, ByVal p_str_empresa As String) As Boolean
            Dim v_str_sql As String = "select count(*) from doc_atributoSubtipoDocumento where active=1 and obligatorio=1 and id_subtipoDocumento=@p0"
            If Not String.IsNullOrEmpty(p_str_empresa) Then v_str_sql &= " and (eid=@p1 or eid is null)"
            Return f_int_valor(Conexion.f_obj_escalar(v_str_sql, p_int_idSubtipo, f_obj_empresa(p_str_empresa))) > 0
        End Function

        ''' <summary>Disables every contact linked to the document. "" = done, else the error text.</summary>
        Public Function f_str_InhabilitarContacto(ByVal p_int_idDocumento As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String) As String
            Try
                Conexion.f_int_ejecutar("update doc_documento_contacto set active=0 where id_documento=@p0 and active=1", p_int_idDocumento)
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
