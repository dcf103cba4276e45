Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The profile form and its document subtypes, driven over HTTP as a person would.</summary>
Public Class PerfilTest

    ''' <summary>
    ''' Counts rows whose name equals the text exactly, to tell inserts from updates.
    ''' </summary>
    Private Shared Function Contar(ByVal p_perfil As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from seg_perfil where perfil=@p0", p_perfil))
    End Function

    ''' <summary>The active subtypes linked to the profile, as "1,4".</summary>
    Private Shared Function Subtipos(ByVal p_idPerfil As Object) As String
        ' Reads the profile's links with active=1, ordered by subtype id, and joins the ids with
        ' commas. Inactive rows are left out, and no rows gives "", so "1" means exactly one
        ' active link to subtype 1.
        Return String.Join(",", Conexion.f_dtt_consultar("select id_subtipoDocumento from seg_perfil_subtipoDocumento where active=1 and id_perfil=@p0 order by id_subtipoDocumento", p_idPerfil).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Function

    <Fact>
    Public Sub CreaBuscaAbreCambiaDuplicaYValida()
        Dim s As New Sitio()
        ' Both profile names end in this key, so a search by the key alone reaches both.
        Dim clave = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim perfil = "Perfil A " & clave
        Dim otro = "Perfil B " & clave
        s.Abrir("/forms/seg/seg_perfil.aspx")
        ' Subtype 1 is chosen in the multi-select list. The three radio lists are posted
        ' explicitly, with paraCliente=0 for this profile.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_perfil", perfil}, {"txt_descripcion", "Con subtipo"}, {"busm_subtipoDocumento$lstListado", "1"},
                 {"rbl_mostrarBotones", "1"}, {"rbl_paraCliente", "0"}, {"rbl_paraProveedor", "0"}}, "imbGuardar")
        Assert.Equal(1, Contar(perfil))
        Dim id = Conexion.f_obj_escalar("select id from seg_perfil where perfil=@p0", perfil)
        Assert.Equal("1", Subtipos(id))
        s.Enviar(Nothing, "btn_nuevo")
        ' The list is given Nothing and paraCliente is 1. Subtipos returning "" below confirms no
        ' active link was stored.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_perfil", otro}, {"busm_subtipoDocumento$lstListado", Nothing},
                 {"rbl_mostrarBotones", "0"}, {"rbl_paraCliente", "1"}, {"rbl_paraProveedor", "0"}}, "imbGuardar")
        Assert.Equal(1, Contar(otro))
        Assert.Equal("", Subtipos(Conexion.f_obj_escalar("select id from seg_perfil where perfil=@p0", otro)))

        ' Search by the client flag finds the second and not the first.
        s.Enviar(Nothing, "btn_buscar")
        ' The key reaches both profiles, and paraCliente=0 keeps only the first, which was saved
        ' with 0.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_perfil", clave}, {"rbl_paraCliente", "0"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(perfil, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' The opened profile shows its subtype; saving another one replaces the link.
        s.ElegirFila(0)
        Assert.Equal(perfil, s.Valor("txt_perfil"))
        ' The regex accepts option 1 marked selected whether the selected attribute comes before
        ' or after value="1".
        Assert.Matches("<option[^>]*selected[^>]*value=""1""|<option[^>]*value=""1""[^>]*selected", s.Html)
        ' Posting only subtype 2 leaves 2 as the single active link. The description saved at
        ' creation is still unchanged.
        s.Enviar(New Dictionary(Of String, String) From {{"busm_subtipoDocumento$lstListado", "2"}}, "imbGuardar")
        Assert.Equal("2", Subtipos(id))
        Assert.Equal("Con subtipo", Conexion.f_obj_escalar("select descripcion from seg_perfil where id=@p0", id).ToString())

        ' A duplicate gets its own copy of the links.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(perfil))
        ' The copy is the newer row with the same name, taken as max(id). Both the copy and the
        ' original list "2", so the copy has links of its own and the original's were not moved.
        Dim copia = Conexion.f_obj_escalar("select max(id) from seg_perfil where perfil=@p0", perfil)
        Assert.Equal("2", Subtipos(copia))
        Assert.Equal("2", Subtipos(id))

        ' Saving with the name empty saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from seg_perfil"))
        ' The radio lists are filled and only the name is empty, so the refusal comes from the
        ' name.
        s.Enviar(New Dictionary(Of String, String) From {{"txt_perfil", ""}, {"rbl_mostrarBotones", "1"}, {"rbl_paraCliente", "0"}, {"rbl_paraProveedor", "0"}}, "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from seg_perfil")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
