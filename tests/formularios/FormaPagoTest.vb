Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The payment term form, driven over HTTP as a person would.</summary>
Public Class FormaPagoTest

    Private Shared Function Contar(ByVal p_forma As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from doc_formaPago where formaPago=@p0", p_forma))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreDuplicaYValida()
        Dim s As New Sitio()
        Dim forma = "Forma A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otra = "Forma B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        s.Abrir("/forms/doc/doc_formaPago.aspx")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_formaPago", forma}, {"txt_formaPago_codigo", "FA"}, {"txt_diasPago", "45"}}, "imbGuardar")
        Assert.Equal(45, CInt(Conexion.f_obj_escalar("select diasPago from doc_formaPago where formaPago=@p0", forma)))
        s.Enviar(Nothing, "btn_nuevo")
        ' Days left empty are saved as 0.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_formaPago", otra}, {"txt_diasPago", ""}}, "imbGuardar")
        Assert.Equal(0, CInt(Conexion.f_obj_escalar("select diasPago from doc_formaPago where formaPago=@p0", otra)))

        ' Search by the days finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_diasPago", "45"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(forma, grilla)
        Assert.DoesNotContain(otra, grilla)

        ' Picking the row opens it; a change is saved; duplicating saves a copy.
        s.ElegirFila(0)
        Assert.Equal(forma, s.Valor("txt_formaPago"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_diasPago", "60"}}, "imbGuardar")
        Assert.Equal(60, CInt(Conexion.f_obj_escalar("select diasPago from doc_formaPago where formaPago=@p0", forma)))
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(forma))

        ' Terms 1 (cash) and 2 keep 0 and 30 days whatever is typed.
        s.Abrir("/forms/doc/doc_formaPago.aspx?id=2")
        Assert.Equal("30", s.Valor("txt_diasPago"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_diasPago", "99"}}, "imbGuardar")
        Assert.Equal(30, CInt(Conexion.f_obj_escalar("select diasPago from doc_formaPago where id=2")))
        Assert.Equal("30", s.Valor("txt_diasPago"))

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from doc_formaPago"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_formaPago", ""}, {"txt_diasPago", "5"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from doc_formaPago")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
