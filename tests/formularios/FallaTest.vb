Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The failure and cause form, driven over HTTP as a person would.</summary>
Public Class FallaTest

    ''' <summary>
    ''' Takes max(id) because the duplicate later creates a second row with the same name; the
    ''' newest row is the one returned.
    ''' </summary>
    Private Shared Function Id(ByVal p_falla As String) As String
        Return Conexion.f_obj_escalar("select max(id) from equ_falla where falla=@p0", p_falla).ToString()
    End Function

    ''' <summary>
    ''' Cuts out the parent list's select element, so checks can see which parents are offered.
    ''' </summary>
    Private Shared Function Padres(ByVal p_html As String) As String
        Return Regex.Match(p_html, "<select[^>]*bus_fallaPadre.*?</select>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>
    ''' Returns the first table whose tag mentions grd; the lazy match stops at its first closing
    ''' tag.
    ''' </summary>
    Private Shared Function Grilla(ByVal s As Sitio) As String
        Return Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
    End Function

    <Fact>
    Public Sub CreaBajoPadreValidoBuscaAbreDuplicaYValida()
        Dim s As New Sitio()
        Dim sufijo = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim falla = "Falla A " & sufijo, hija = "Falla B " & sufijo, causa = "Causa " & sufijo
        ' Mode f saves failures; the check on the child below confirms they get type 1.
        s.Abrir("/forms/equ/equ_falla.aspx?f=f")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_falla", falla}, {"txt_falla_codigo", "FA"}, {"txt_procedimiento$txt_texto", "Revisar"}}, "imbGuardar")
        s.Enviar(Nothing, "btn_nuevo")
        ' Id(falla) is read after the first save, so the child hangs under the failure just
        ' created.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_falla", hija}, {"bus_fallaPadre$drpListado", Id(falla)}}, "imbGuardar")
        Assert.Equal(Id(falla), Conexion.f_obj_escalar("select id_falla from equ_falla where falla=@p0 and id_tipoFalla=1", hija).ToString())

        ' Search by name, open the row: the failure cannot go under its own child; a change saves.
        s.Enviar(Nothing, "btn_buscar")
        s.Enviar(New Dictionary(Of String, String) From {{"txt_falla", falla}}, "imbGuardar")
        Assert.Contains(falla, Grilla(s))
        ' The search is by the first failure's full name, which the child's name does not contain.
        Assert.DoesNotContain(hija, Grilla(s))
        s.ElegirFila(0)
        Assert.Equal(falla, s.Valor("txt_falla"))
        ' The opened failure is not offered as its own parent.
        Assert.DoesNotContain("value=""" & Id(falla) & """", Padres(s.Html))
        ' Choosing its own child as parent would make a loop. The save is refused with the
        ' invalid-parent message.
        s.Enviar(New Dictionary(Of String, String) From {{"bus_fallaPadre$drpListado", Id(hija)}}, "imbGuardar")
        Assert.Contains(Resources.res_mensajes.fallaPadreNoValido, s.Html)
        ' The failure's parent stays 0, as it was when it was created without one.
        Assert.Equal(0, CInt(Conexion.f_obj_escalar("select id_falla from equ_falla where id=@p0", Id(falla))))
        ' Opened without a mode, the refused parent is told as well and nothing is saved.
        Dim sinModo As New Sitio()
        sinModo.Abrir("/forms/equ/equ_falla.aspx")
        sinModo.Enviar(Nothing, "btn_buscar")
        sinModo.Enviar(New Dictionary(Of String, String) From {{"txt_falla", falla}}, "imbGuardar")
        sinModo.ElegirFila(0)
        sinModo.Enviar(New Dictionary(Of String, String) From {{"bus_fallaPadre$drpListado", Id(hija)}}, "imbGuardar")
        Assert.Contains(Resources.res_mensajes.fallaPadreNoValido, sinModo.Html)
        Assert.Equal(0, CInt(Conexion.f_obj_escalar("select id_falla from equ_falla where id=@p0", Id(falla))))
        ' Back in the first session, an empty parent is accepted. The code change to FX proves the
        ' save went through.
        s.Enviar(New Dictionary(Of String, String) From {{"bus_fallaPadre$drpListado", ""}, {"txt_falla_codigo", "FX"}}, "imbGuardar")
        Assert.Equal("FX", Conexion.f_obj_escalar("select falla_codigo from equ_falla where id=@p0", Id(falla)).ToString())
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        ' Duplicate then save gives two rows named falla; Id(falla) would now return the copy.
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select count(*) from equ_falla where falla=@p0", falla)))

        ' Causes are type 2 and offer only causes as parents.
        s.Abrir("/forms/equ/equ_falla.aspx?f=c")
        ' In cause mode the parent list offers no failures.
        Assert.DoesNotContain(falla, Padres(s.Html))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_falla", causa}}, "imbGuardar")
        ' A record saved in mode c gets type 2.
        Assert.Equal(2, CInt(Conexion.f_obj_escalar("select id_tipoFalla from equ_falla where falla=@p0", causa)))
        ' Each mode's grid lists and searches only its kind.
        Assert.Contains(causa, Grilla(s))
        ' Right after the save, the cause grid lists the new cause and not the failure.
        Assert.DoesNotContain(falla, Grilla(s))
        s.Enviar(Nothing, "btn_buscar")
        ' The suffix matches all three names, yet the search in cause mode returns only the cause.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_falla", sufijo}}, "imbGuardar")
        Assert.Contains(causa, Grilla(s))
        Assert.DoesNotContain(falla, Grilla(s))

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        ' The whole table is counted, because an empty name cannot be counted by name.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from equ_falla"))
        ' A code is posted but the name is empty, so only the required name blocks the save.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_falla", ""}, {"txt_falla_codigo", "VACIA"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from equ_falla")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
