Imports System.Globalization
Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The equipment loan form, driven over HTTP as a person would.</summary>
Public Class PrestamoTest

    ''' <summary>
    ''' Returns today plus the given days as dd/MM/yyyy. The invariant culture keeps "/" as the
    ''' separator on any machine, e.g. Dia(5) is five days from today and Dia(-3) three days ago.
    ''' </summary>
    Private Shared Function Dia(ByVal p_dias As Integer) As String
        Return Date.Today.AddDays(p_dias).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_prestamo As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from equ_prestamo where prestamo=@p0", p_prestamo))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreDuplicaValidaYRespetaEstados()
        Dim s As New Sitio()
        Dim prestamo = "Prestamo A " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim otro = "Prestamo B " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The test needs a user whose job position has esTecnico=1. That user's id is posted as
        ' the delivering technician.
        Dim tecnico = Conexion.f_obj_escalar("select u.id from seg_usuario u join seg_cargo c on c.id=u.id_cargo where c.esTecnico=1 order by u.id limit 1").ToString()
        s.Abrir("/forms/equ/equ_prestamo.aspx")
        ' The commitment date is five days ahead, so it lies after the loan date.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_prestamo", prestamo}, {"bus_usuario_entrego$drpListado", tecnico},
                 {"fec_fechaCompromiso_ff$txt_fecha", Dia(5)}, {"txt_notas$txt_texto", "Taladro"}}, "imbGuardar")
        ' A new loan starts open (status 1).
        Dim fila = Conexion.f_dtt_consultar("select * from equ_prestamo where prestamo=@p0", prestamo).Rows(0)
        Assert.Equal(1, CInt(fila("id_estadoPrestamo")))
        ' The id is kept so later queries and direct status updates hit this exact loan.
        Dim id = CInt(fila("id"))
        s.Enviar(Nothing, "btn_nuevo")
        ' The second loan has only a name and a technician, so those are enough to save.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_prestamo", otro}, {"bus_usuario_entrego$drpListado", tecnico}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' Search by name.
        s.Enviar(Nothing, "btn_buscar")
        ' Substring(3) keeps "stamo A " plus the fragment, which the second loan's name does not
        ' contain.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_prestamo", prestamo.Substring(3)}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(prestamo, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' Open it: a commitment before the loan date is refused, a later one is saved.
        s.ElegirFila(0)
        Assert.Equal(prestamo, s.Valor("txt_prestamo"))
        ' A commitment three days in the past is earlier than the loan date. The page shows the
        ' invalid-date message, and the stored commitment stays at today plus five.
        s.Enviar(New Dictionary(Of String, String) From {{"fec_fechaCompromiso_ff$txt_fecha", Dia(-3)}, {"txt_notas$txt_texto", "Taladro"}}, "imbGuardar")
        Assert.Contains(Resources.res_etiquetas_equ.fechaInvalida_compromiso, s.Html)
        Assert.Equal(Date.Today.AddDays(5), CDate(Conexion.f_obj_escalar("select fechaCompromiso_ff from equ_prestamo where id=@p0", id)))
        ' Nine days ahead is after the loan date, so this save is accepted and stored.
        s.Enviar(New Dictionary(Of String, String) From {{"fec_fechaCompromiso_ff$txt_fecha", Dia(9)}, {"txt_notas$txt_texto", "Taladro"}}, "imbGuardar")
        Assert.Equal(Date.Today.AddDays(9), CDate(Conexion.f_obj_escalar("select fechaCompromiso_ff from equ_prestamo where id=@p0", id)))

        ' Duplicating saves a copy.
        s.Enviar(Nothing, "btn_duplicar")
        ' Duplicate then save inserts a copy with the same name, so the count becomes 2.
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(prestamo))

        ' Status 2 (delivered) locks the loan date (read-only) and the technician (disabled): both kept on a save. Status 3 (closed) is read-only.
        Conexion.f_int_ejecutar("update equ_prestamo set id_estadoPrestamo=2 where id=@p0", id)
        s.Abrir("/forms/equ/equ_prestamo.aspx?id=" & id)
        ' The regex requires the readonly attribute to appear before the field's name inside the
        ' same input tag.
        Assert.Matches("<input[^>]*readonly=""ReadOnly""[^>]*fec_fechaPrestamo_ff\$txt_fecha", s.Html)
        Assert.Matches("<select[^>]*bus_usuario_entrego\$drpListado""[^>]*disabled=""disabled""", s.Html)
        ' Only the notes are posted. The asserts that follow check that the technician and the
        ' loan date survived the save.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_notas$txt_texto", "Taladro entregado"}}, "imbGuardar")
        Assert.Equal("Taladro entregado", Conexion.f_obj_escalar("select notas from equ_prestamo where id=@p0", id).ToString())
        Assert.Equal(tecnico, Conexion.f_obj_escalar("select id_usuario_entrego from equ_prestamo where id=@p0", id).ToString())
        ' Only the day part is compared, since the stored loan date may carry a time.
        Assert.Equal(Date.Today, CDate(Conexion.f_obj_escalar("select fechaPrestamo_ff from equ_prestamo where id=@p0", id)).Date)
        Conexion.f_int_ejecutar("update equ_prestamo set id_estadoPrestamo=3 where id=@p0", id)
        s.Abrir("/forms/equ/equ_prestamo.aspx?id=" & id)
        ' With status 3 the page has no save button at all.
        Assert.DoesNotContain("imbGuardar", s.Html)

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        ' The count is taken after btn_nuevo, so an accepted empty name would show as antes plus
        ' one.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from equ_prestamo"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_prestamo", ""}, {"bus_usuario_entrego$drpListado", tecnico}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from equ_prestamo")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
