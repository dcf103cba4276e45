''' <summary>The date control, driven through the loan form.</summary>
Public Class FechaAvanzadaTest

    <Fact>
    Public Sub FechaVaciaEsNothingYElPrestamoNuevoEmpiezaHoy()
        Dim s As New Sitio()
        s.Abrir("/forms/equ/equ_prestamo.aspx")
        ' An empty loan date reads as Nothing, which the form compares with "#12:00:00 AM#" to
        ' start a new loan today; the commitment date stays empty.
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), s.Valor("fec_fechaPrestamo_ff$txt_fecha"))
        Assert.Equal("", s.Valor("fec_fechaCompromiso_ff$txt_fecha"))
    End Sub

End Class
