Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The expense form, driven over HTTP as a person would.</summary>
Public Class GastoTest

    Private Shared Function Fila(ByVal p_gasto As String) As DataRow
        Return Conexion.f_dtt_consultar("select * from gas_gasto where gasto=@p0 order by id", p_gasto).Rows(0)
    End Function

    ''' <summary>Picks an expense type: the list posts back on its own, as in a browser.</summary>
    Private Shared Sub ElegirTipo(ByVal s As Sitio, ByVal p_tipo As String)
        s.Enviar(New Dictionary(Of String, String) From {{"bus_tipogasto$drpListado", p_tipo}, {"__EVENTTARGET", s.Nombre("bus_tipogasto$drpListado")}})
    End Sub

    <Fact>
    Public Sub CreaNumeraBuscaAbreDuplicaYValida()
        Dim s As New Sitio()
        Dim gasto = "Gasto A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim registro = "Gasto B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/gas/gas_gasto.aspx")
        ElegirTipo(s, "1")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_gasto", gasto}, {"fec_fecha_ff$txt_fecha", "10/12/2026"}, {"txt_valor", "1500"},
                 {"txt_dias", "3"}, {"bus_usuario_solicitante$drpListado", "1"}, {"txt_concepto$txt_texto", "Peajes"}}, "imbGuardar")
        ' The number is the id the insert gave; the expense starts in the initial state.
        Dim a = Fila(gasto)
        Assert.Equal(CInt(a("id")), CInt(a("numero")))
        Assert.Equal(1500.0, CDbl(a("valor")))
        Assert.Equal("NUE", Conexion.f_obj_escalar("select estadoTipoDocumento_codigo from doc_estadoTipoDocumento where id=@p0", a("id_estadoTipoDocumento")).ToString())

        ' A "Registro" expense hides the amount and saves 0.
        s.Enviar(Nothing, "btn_nuevo")
        ElegirTipo(s, "2")
        Assert.DoesNotContain("$txt_valor""", s.Html)
        s.Enviar(New Dictionary(Of String, String) From {{"txt_gasto", registro}, {"fec_fecha_ff$txt_fecha", "11/12/2026"}, {"bus_usuario_solicitante$drpListado", "1"}}, "imbGuardar")
        Assert.Equal(0.0, CDbl(Fila(registro)("valor")))
        Assert.Equal(CInt(Fila(registro)("id")), CInt(Fila(registro)("numero")))

        ' Search by number range finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_numero", a("id").ToString()}, {"txt_numero_bus", a("id").ToString()}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(gasto, grilla)
        Assert.DoesNotContain(registro, grilla)

        ' Open it, change it; a duplicate gets its own number.
        s.ElegirFila(0)
        Assert.Equal(gasto, s.Valor("txt_gasto"))
        Assert.Equal(a("id").ToString(), s.Valor("txt_numero"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_dias", "5"}}, "imbGuardar")
        Assert.Equal(5, CInt(Fila(gasto)("dias")))
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Dim copia = Conexion.f_dtt_consultar("select * from gas_gasto where gasto=@p0 order by id", gasto)
        Assert.Equal(2, copia.Rows.Count)
        Assert.Equal(CInt(copia.Rows(1)("id")), CInt(copia.Rows(1)("numero")))

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from gas_gasto"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_gasto", ""}, {"fec_fecha_ff$txt_fecha", "11/12/2026"}, {"bus_usuario_solicitante$drpListado", "1"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from gas_gasto")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
