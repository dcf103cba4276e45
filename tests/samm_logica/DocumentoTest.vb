''' <summary>Document rules: deadline from the priority, initial state, and the document flow.</summary>
Public Class DocumentoTest

    ' Inserts a row whose text column p_str_columna holds a unique mark and returns its id.
    Private Shared Function Insertar(ByVal p_str_tabla As String, ByVal p_str_columna As String, ByVal p_str_columnas As String, ByVal ParamArray p_objV As Object()) As Integer
        ' A unique mark written into the text column lets the row be found again without knowing
        ' its id in advance.
        Dim marca = Guid.NewGuid().ToString("N")
        ' The mark becomes @p0 and the caller's values become @p1 onward.
        Dim valores = {CObj(marca)}.Concat(p_objV).ToArray()
        ' Table and column names are spliced into the SQL, while the values go as parameters.
        ' Insertar("doc_prioridadDocumento", "prioridadDocumento", "id_tipoDocumento,
        ' tiempoRespuesta", 1, 5) gives columns (prioridadDocumento, id_tipoDocumento,
        ' tiempoRespuesta, eid, uid, active) with values (@p0, @p1, @p2, 1, '', 1).
        capadatos.Acceso_datos.Conexion.f_int_ejecutar("insert into " & p_str_tabla & " (" & p_str_columna & ", " & p_str_columnas & ", eid, uid, active) values (" &
            String.Join(", ", Enumerable.Range(0, valores.Length).Select(Function(i) "@p" & i)) & ", 1, '', 1)", valores)
        ' Looks the row up by its mark, which @p0 still holds.
        Return CInt(capadatos.Acceso_datos.Conexion.f_obj_escalar("select id from " & p_str_tabla & " where " & p_str_columna & "=@p0", marca))
    End Function

    <Fact>
    Public Sub FechaLimiteSumaLasHorasDeLaPrioridad()
        ' A priority of document type 1 with a response time of 5 hours.
        Dim id = Insertar("doc_prioridadDocumento", "prioridadDocumento", "id_tipoDocumento, tiempoRespuesta", 1, 5)
        Try
            ' 22:30 plus 5 hours crosses midnight, so the expected deadline is 03:30 on the next
            ' day.
            Dim fecha = New Date(2024, 3, 1, 22, 30, 0)
            Assert.Equal(New Date(2024, 3, 2, 3, 30, 0), samm_logica.Documento.f_dat_fechaLimite(id, fecha, New capadatos.samm_datos.equ_equipo(-1)))
            ' No priority picked (-1): the deadline is the document date.
            Assert.Equal(fecha, samm_logica.Documento.f_dat_fechaLimite(-1, fecha, New capadatos.samm_datos.equ_equipo(-1)))
        Finally
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from doc_prioridadDocumento where id=@p0", id)
        End Try
    End Sub

    <Fact>
    Public Sub EstadoInicialEsElNuevoDelTipoDelSubtipo()
        ' Random().Next(90) yields 0 to 89, so the type id falls between 900 and 989.
        Dim tipo = 900 + New Random().Next(90)
        ' ABI is inserted before NUE, so NUE winning below does not depend on being created first.
        Dim abierto = Insertar("doc_estadoTipoDocumento", "estadoTipoDocumento", "estadoTipoDocumento_codigo, id_tipoDocumento", "ABI", tipo)
        Dim nuevo = Insertar("doc_estadoTipoDocumento", "estadoTipoDocumento", "estadoTipoDocumento_codigo, id_tipoDocumento", "NUE", tipo)
        Dim subtipo = Insertar("doc_subtipoDocumento", "subtipoDocumento", "id_tipoDocumento", tipo)
        Try
            ' NUE wins over a state created before it.
            Assert.Equal(nuevo, samm_logica.Documento.f_int_estadoInicial(subtipo, "1"))
            ' Without NUE the type's first state is the initial one.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("update doc_estadoTipoDocumento set active=0 where id=@p0", nuevo)
            ' With NUE inactive, ABI is the only active state of the type left.
            Assert.Equal(abierto, samm_logica.Documento.f_int_estadoInicial(subtipo, "1"))
        Finally
            ' Deleting by type removes both states, including the deactivated NUE.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from doc_estadoTipoDocumento where id_tipoDocumento=@p0", tipo)
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from doc_subtipoDocumento where id=@p0", subtipo)
        End Try
    End Sub

    <Fact>
    Public Sub FlujoSinPasoInhabilitaLaCreacion()
        ' A random destination subtype from 9000 to 9899, so no flow step for it is expected
        ' before the insert.
        Dim destino = 9000 + New Random().Next(900)
        ' A document created from nothing uses origin (0, 0); with no such step it may not be created.
        Assert.Equal(CInt(samm_logica.enu_replicarItems.Inhabilitar), samm_logica.Documento.f_int_validaReplicarItemsEnFlujoDocumento(0, 0, destino, "1"))
        ' Adds the step from origin (0, 0) to the destination with replicarItems=1. The next
        ' assertion expects that value to map to Replicar.
        capadatos.Acceso_datos.Conexion.f_int_ejecutar("insert into doc_flujoDocumento (id_subtipoDocumento_origen, id_estadoTipoDocumento_origen, id_subtipoDocumento_destino, replicarItems, eid, uid, active) values (0, 0, @p0, 1, 1, '', 1)", destino)
        Try
            Assert.Equal(CInt(samm_logica.enu_replicarItems.Replicar), samm_logica.Documento.f_int_validaReplicarItemsEnFlujoDocumento(0, 0, destino, "1"))
        Finally
            ' Removes every step into this destination, so later runs start without one.
            capadatos.Acceso_datos.Conexion.f_int_ejecutar("delete from doc_flujoDocumento where id_subtipoDocumento_destino=@p0", destino)
        End Try
    End Sub

End Class
