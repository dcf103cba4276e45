Imports capadatos.Acceso_datos
Imports capadatos.samm_datos

''' <summary>Documents of capadatos: a subtype is one row in doc_documento and one in its own table.</summary>
Public Class DocumentoSolicitudTest

    <Fact>
    Public Sub SolicitudSeGuardaEnAmbasTablasSeCargaYActualiza()
        ' A fresh code on each run keeps the lookups by code down to this test's row.
        Dim v_str_codigo = "SOL-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim v_obj As New doc_documento_solicitud(0, 1)
        v_obj.a_str_documento_codigo = v_str_codigo
        v_obj.a_int_id_subtipoDocumento = 1
        v_obj.a_int_id_tercero_cliente = 2
        ' A Visual Basic date literal is month/day/year: 4 March 2025, 10:30.
        v_obj.a_dat_fecha_fh = #3/4/2025 10:30:00 AM#
        v_obj.a_str_solicitante = "Ana"
        v_obj.a_bol_solucionTelefonica = True
        ' One insert writes the doc_documento row and the subtype's row.
        Assert.Equal("", v_obj.f_strInsertar("licencia-prueba", "1", Nothing))
        Dim v_int_id = v_obj.a_int_id
        Assert.True(v_int_id > 0)

        ' Both rows share the id; the type comes from the subtype class.
        Assert.Equal(v_str_codigo, CStr(Conexion.f_obj_escalar("select documento_codigo from doc_documento where id=@p0 and id_tipoDocumento=1", v_int_id)))
        ' The backticks are needed because the subtype table's name contains a dot.
        Assert.Equal("Ana", CStr(Conexion.f_obj_escalar("select solicitante from `doc_documento.solicitud` where id=@p0", v_int_id)))

        Dim v_obj_solicitud As New doc_documento_solicitud(v_int_id, 1)
        ' Loading the same id as the parent class reads only the shared doc_documento row.
        Dim v_obj_documento As New doc_documento(v_int_id, 1)
        Assert.Equal(v_int_id, v_obj_solicitud.a_int_id)
        Assert.Equal(v_str_codigo, v_obj_solicitud.a_str_documento_codigo)
        Assert.Equal("Ana", v_obj_solicitud.a_str_solicitante)
        Assert.True(v_obj_solicitud.a_bol_solucionTelefonica)
        Assert.Equal(#3/4/2025 10:30:00 AM#, v_obj_solicitud.a_dat_fecha_fh)
        ' A closing date that was never set reads back as 1 January 1900, not Nothing.
        Assert.Equal(#1/1/1900#, v_obj_solicitud.a_dat_fechaCierre_ff)
        Assert.Equal(v_str_codigo, v_obj_documento.a_str_documento_codigo)
        ' Type 1 was never set by the test; the subtype class supplies it.
        Assert.Equal(1, v_obj_documento.a_int_id_tipodocumento)
        Assert.Equal("licencia-prueba", v_obj_solicitud.f_str_getUid())

        v_obj_solicitud.a_str_solicitante = "Beto"
        v_obj_solicitud.a_int_id_tercero_proveedor = 2
        ' This single update changes a subtype column (solicitante) and a parent column
        ' (id_tercero_proveedor).
        Assert.Equal("", v_obj_solicitud.f_strActualizar(Nothing))
        Dim v_obj_releida As New doc_documento_solicitud(v_int_id, 1)
        Assert.Equal("Beto", v_obj_releida.a_str_solicitante)
        Assert.Equal(2, v_obj_releida.a_int_id_tercero_proveedor)

        ' The view the request grid filters on gives the parent columns with the subtype prefix.
        Dim v_dtt = Conexion.f_dtt_consultar("select solicitante from view_doc_documento_solicitud where [doc_documento_solicitud_documento_codigo] = @p0 and [doc_documento_solicitud_id_tercero_proveedor] = 2", v_str_codigo)
        ' A single row proves that both parts of the update are visible through the view.
        Assert.Equal(1, v_dtt.Rows.Count)
        Assert.Equal("Beto", CStr(v_dtt.Rows(0)("solicitante")))
    End Sub

    <Fact>
    Public Sub ContactosDelDocumentoSeReemplazanPorLaLista()
        ' A random document id between 900000 and 989999 keeps runs apart, and the call needs no
        ' document row to exist.
        Dim v_int_doc = 900000 + New Random().Next(0, 90000)
        Dim v_obj As New doc_documento_contacto(1)
        Assert.Equal("", v_obj.f_str_actualizarXdocumento({5, 7}, v_int_doc, "1", "lic"))
        ' The second list replaces the first: contact 5 is dropped, 7 is kept and 9 is added.
        Assert.Equal("", v_obj.f_str_actualizarXdocumento({7, 9}, v_int_doc, "1", "lic"))
        Dim v_dtt = doc_documento_contacto.f_dttdoc_documento_contactos("active=1 and id_documento=" & v_int_doc, "id_contacto", "id_contacto", "1")
        ' Only active links are read back, ordered by id_contacto, so the result is 7 then 9.
        Assert.Equal({7, 9}, v_dtt.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("id_contacto"))).ToArray())
        ' The links are deleted afterwards because no document owns them.
        Conexion.f_int_ejecutar("delete from doc_documento_contacto where id_documento=@p0", v_int_doc)
    End Sub

End Class
