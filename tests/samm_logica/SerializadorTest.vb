''' <summary>Drafts of unsaved documents: written to a .dat file and read back as the same document.</summary>
Public Class SerializadorTest

    <Fact>
    Public Sub BorradorIdaYVuelta()
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "samm_" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim solicitud As New capadatos.samm_datos.doc_documento_solicitud(0, 1)
        solicitud.a_str_email = "cliente@ejemplo.co"
        solicitud.a_int_id_subtipoDocumento = 3
        solicitud.a_dat_fecha_fh = New Date(2024, 5, 6, 7, 8, 0)
        Dim serializador As New samm_logica.Serializador()
        Try
            Assert.Equal("", serializador.f_str_serializar(carpeta, "doc_solicitud_7", solicitud))
            ' The forms read the draft back from <folder><name>.dat, once as the subtype and once as the document.
            Dim ruta = carpeta & "doc_solicitud_7.dat"
            Dim comoSolicitud = CType(serializador.f_bol_desSerializar(ruta), capadatos.samm_datos.doc_documento_solicitud)
            Dim comoDocumento = CType(serializador.f_bol_desSerializar(ruta), capadatos.samm_datos.doc_documento)
            Assert.Equal("cliente@ejemplo.co", comoSolicitud.a_str_email)
            Assert.Equal(3, comoDocumento.a_int_id_subtipoDocumento)
            Assert.Equal(New Date(2024, 5, 6, 7, 8, 0), comoDocumento.a_dat_fecha_fh)
            Assert.Equal(0, comoDocumento.a_int_id)
        Finally
            If IO.Directory.Exists(carpeta) Then IO.Directory.Delete(carpeta, True)
        End Try
    End Sub

End Class
