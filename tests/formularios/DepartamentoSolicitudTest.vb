Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The request-department form, driven over HTTP as a person would.</summary>
Public Class DepartamentoSolicitudTest

    ''' <summary>
    ''' Counts departments with exactly this name. The random tag keeps rows from other runs out of
    ''' the count.
    ''' </summary>
    Private Shared Function Contar(ByVal p_departamento As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from ort_departamentoSolicitud where departamentoSolicitud=@p0", p_departamento))
    End Function

    ''' <summary>
    ''' One session runs the whole flow, since each post relies on the mode or the record the
    ''' previous one left on the page.
    ''' </summary>
    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        Dim etiqueta = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Both names contain the tag. A search on the tag therefore matches both, and only the
        ' receives-requests flag tells them apart.
        Dim recibe = "Depto " & etiqueta & " A", noRecibe = "Depto " & etiqueta & " B"
        s.Abrir("/forms/ort/ort_departamentoSolicitud.aspx")
        ' A list value of "1" marks the department as receiving requests; the second department
        ' posts "0".
        s.Enviar(New Dictionary(Of String, String) From {{"txt_departamentoSolicitud", recibe}, {"txt_departamentoSolicitud_codigo", "DA"}, {"rbl_recibeSolicitudes", "1"}}, "imbGuardar")
        Assert.Equal(1, Contar(recibe))
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_departamentoSolicitud", noRecibe}, {"rbl_recibeSolicitudes", "0"}}, "imbGuardar")
        Assert.Equal(1, Contar(noRecibe))

        ' Search by "receives requests" among both finds the first only.
        s.Enviar(Nothing, "btn_buscar")
        ' The name filter is the shared tag and the flag is "1", so the grid must keep the first
        ' department and drop the second.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_departamentoSolicitud", etiqueta}, {"rbl_recibeSolicitudes", "1"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(recibe, grilla)
        Assert.DoesNotContain(noRecibe, grilla)

        ' Open it from the grid, switch the flag off and save: the same row is updated.
        s.ElegirFila(0)
        Assert.Equal(recibe, s.Valor("txt_departamentoSolicitud"))
        ' Only the flag is posted, so the opened record keeps its other values. The save updates
        ' that row, and the count after stays at 1.
        s.Enviar(New Dictionary(Of String, String) From {{"rbl_recibeSolicitudes", "0"}}, "imbGuardar")
        ' CBool turns the stored flag into a Boolean; after switching it off it must be false.
        Assert.False(CBool(Conexion.f_obj_escalar("select recibeSolicitudes from ort_departamentoSolicitud where departamentoSolicitud=@p0", recibe)))
        Assert.Equal(1, Contar(recibe))

        ' Duplicate copies the opened record and the save inserts the copy, giving two rows with
        ' the same name.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(recibe))

        s.Enviar(Nothing, "btn_nuevo")
        ' The whole table is counted, since an empty name cannot be counted by name.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from ort_departamentoSolicitud"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_departamentoSolicitud", ""}, {"rbl_recibeSolicitudes", "1"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from ort_departamentoSolicitud")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
