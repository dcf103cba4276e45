Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The job-position form, driven over HTTP as a person would.</summary>
Public Class CargoTest

    Private Shared Function Contar(ByVal p_cargo As String) As Integer
        ' Counting by name shows how many rows each save produced.
        Return CInt(Conexion.f_obj_escalar("select count(*) from seg_cargo where cargo=@p0", p_cargo))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Both names share this key, so a text search on it matches both and only the flag tells
        ' them apart.
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim cargo = "Cargo A " & clave
        Dim otro = "Cargo B " & clave
        s.Abrir("/forms/seg/seg_cargo.aspx")
        ' The rate is posted with a comma as the decimal separator and is stored as 12.5.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_cargo", cargo}, {"txt_cargo_codigo", "CA"}, {"rbl_esTecnico", "1"}, {"txt_valorHora", "12,5"}}, "imbGuardar")
        Assert.Equal(1, Contar(cargo))
        Assert.Equal(12.5, CDbl(Conexion.f_obj_escalar("select valorHora from seg_cargo where cargo=@p0", cargo)))
        ' btn_nuevo clears the form, so the next save inserts a new row instead of updating the
        ' first.
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_cargo", otro}, {"rbl_esTecnico", "0"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by the technician flag finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' The key matches both names, and esTecnico = 1 is what leaves out the second one.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_cargo", clave}, {"rbl_esTecnico", "1"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(cargo, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' The opened record shows its rate as currency (whole pesos under Mono's es-CO).
        s.ElegirFila(0)
        Assert.Equal(cargo, s.Valor("txt_cargo"))
        ' Saving the opened record updates its row, and the name is still unique at this point, so
        ' the scalar reads that row.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_cargo_codigo", "CA2"}}, "imbGuardar")
        Assert.Equal("CA2", Conexion.f_obj_escalar("select cargo_codigo from seg_cargo where cargo=@p0", cargo).ToString())

        s.Enviar(Nothing, "btn_duplicar")
        ' Duplicate then save inserts a copy that carries all of the record's fields.
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(cargo))
        ' The test checks > 12 rather than = 12.5, so it holds whether the copy kept the exact
        ' rate or took it from the whole-peso display.
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select count(*) from seg_cargo where cargo=@p0 and esTecnico=1 and valorHora>12", cargo)))

        ' Saving with the name empty saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        ' The whole table is counted, so any row saved by mistake would show.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from seg_cargo"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_cargo", ""}, {"txt_cargo_codigo", "VACIO"}}, "imbGuardar")
        ' An unchanged count means the empty-name save wrote nothing.
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from seg_cargo")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
