Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The licence form (plain record keeping: serial and key are read-only, no key is made), driven over HTTP.</summary>
Public Class LicenciaTest

    ''' <summary>
    ''' Counts rows whose licencia equals the text exactly, so a save that inserts raises the count
    ''' and a save that updates leaves it at 1.
    ''' </summary>
    Private Shared Function Contar(ByVal p_licencia As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from lic_licencia where licencia=@p0", p_licencia))
    End Function

    ''' <summary>
    ''' Keeps only the first table whose opening tag contains "grd", up to the nearest closing table
    ''' tag. The lazy .*? with Singleline lets the match span lines. If no such table exists the
    ''' result is "", and a DoesNotContain check on it then passes.
    ''' </summary>
    Private Shared Function Grilla(ByVal s As Sitio) As String
        Return Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Six hex characters from a new GUID make both names unique per run. Both names share this
        ' tag, so a search by the tag alone reaches both rows and only the date range separates
        ' them.
        Dim etiqueta = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim licencia = "Licencia " & etiqueta & " A"
        Dim otra = "Licencia " & etiqueta & " B"
        ' The test needs at least one third party and a catalogue row coded 'LIC-SAMM' to exist in
        ' the database already. Their ids, as text, are the values posted to the two lookup lists.
        Dim cliente = Conexion.f_obj_escalar("select id from ter_tercero order by id limit 1").ToString()
        Dim producto = Conexion.f_obj_escalar("select id from cat_catalogo where catalogo_codigo='LIC-SAMM'").ToString()
        s.Abrir("/forms/lic/lic_licencia.aspx")
        ' Dates are typed as dd/MM/yyyy, so "01/02/2031" is stored as 1 February 2031, as the
        ' assert below checks, not 2 January.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_licencia", licencia}, {"txt_licencia_codigo", "LA"},
            {"fec_fechaInicio_ff$txt_fecha", "01/02/2031"}, {"fec_fechaFin_ff$txt_fecha", "31/01/2032"},
            {"bus_tercero$drpListado", cliente}, {"bus_catalogo$drpListado", producto}}, "imbGuardar")
        Assert.Equal(1, Contar(licencia))
        Dim fila = Conexion.f_dtt_consultar("select * from lic_licencia where licencia=@p0", licencia).Rows(0)
        Assert.Equal(New Date(2031, 2, 1), CDate(fila("fechaInicio_ff")))
        Assert.Equal(CInt(producto), CInt(fila("id_catalogo")))
        ' The key column stays empty after a save, so no key is produced. A DBNull would also give
        ' "" through ToString.
        Assert.Equal("", fila("clave").ToString())
        s.Enviar(Nothing, "btn_nuevo")
        ' The second licence starts on 01/02/2020, far outside the date window used in the search
        ' below.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_licencia", otra}, {"fec_fechaInicio_ff$txt_fecha", "01/02/2020"}}, "imbGuardar")
        Assert.Equal(1, Contar(otra))

        ' Among both, a start-date range finds the first and not the second.
        s.Enviar(Nothing, "btn_buscar")
        ' In search mode the start date and its _bus twin form a range from 31/01/2031 to
        ' 02/02/2031. The range holds licence A's 01/02/2031 but not B's 2020 date. The name field
        ' carries only the shared tag, so the dates alone decide.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_licencia", etiqueta}, {"fec_fechaInicio_ff$txt_fecha", "31/01/2031"}, {"fec_fechaInicio_ff_bus$txt_fecha", "02/02/2031"}}, "imbGuardar")
        Assert.Contains(licencia, Grilla(s))
        Assert.DoesNotContain(otra, Grilla(s))

        ' Open it from the grid, change the end date and save: the same row is updated.
        s.ElegirFila(0)
        ' Picking row 0 loads the record back into the form, and the start date comes back in the
        ' same dd/MM/yyyy form it was typed in.
        Assert.Equal(licencia, s.Valor("txt_licencia"))
        Assert.Equal("01/02/2031", s.Valor("fec_fechaInicio_ff$txt_fecha"))
        ' Only the end date is posted here. The count staying at 1 afterwards proves the save
        ' updated the opened row rather than inserting a new one.
        s.Enviar(New Dictionary(Of String, String) From {{"fec_fechaFin_ff$txt_fecha", "28/02/2033"}}, "imbGuardar")
        Assert.Equal(New Date(2033, 2, 28), CDate(Conexion.f_obj_escalar("select fechaFin_ff from lic_licencia where licencia=@p0", licencia)))
        Assert.Equal(1, Contar(licencia))

        ' Duplicating and then saving inserts a second row with the same name. max(id_tercero)
        ' over both rows still equals cliente, which shows the copy kept the client.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(licencia))
        Assert.Equal(cliente, Conexion.f_obj_escalar("select max(id_tercero) from lic_licencia where licencia=@p0", licencia).ToString())

        s.Enviar(Nothing, "btn_nuevo")
        ' The whole-table count is taken after btn_nuevo clears the form, so an accepted empty
        ' name would show up as one row more than antes.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from lic_licencia"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_licencia", ""}, {"txt_licencia_codigo", "VACIA"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from lic_licencia")))
        ' In this form the required-field text is taken from res_metadata.
        Assert.Contains(Resources.res_metadata.camposObligatorios, s.Html)
    End Sub

End Class
