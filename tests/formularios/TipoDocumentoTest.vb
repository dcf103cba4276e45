Imports System.Text.RegularExpressions
Imports capadatos.Acceso_datos

''' <summary>The document type form, driven over HTTP as a person would.</summary>
Public Class TipoDocumentoTest

    Private Shared Function Contar(ByVal p_tipo As String) As Integer
        Return CInt(Conexion.f_obj_escalar("select count(*) from doc_tipoDocumento where tipoDocumento=@p0", p_tipo))
    End Function

    ''' <summary>
    ''' Builds a full post for the type form. The code is always "TD", warehouse is shown, cost
    ''' centre is hidden, "can be greater" is off and "can be smaller" is on. Only the name, the
    ''' rbl_mostrarInconterm value and the urgent flag vary.
    ''' </summary>
    Private Shared Function Valores(ByVal p_tipo As String, ByVal p_incoterm As String, ByVal p_urgente As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"txt_tipoDocumento", p_tipo}, {"txt_tipoDocumento_codigo", "TD"},
            {"rbl_mostrarBodega", "1"}, {"rbl_mostrarCentroCosto", "0"}, {"rbl_mostrarInconterm", p_incoterm},
            {"rbl_puedeSerMayor", "0"}, {"rbl_puedeSerMenor", "1"}, {"rbl_esUrgente", p_urgente}}
    End Function

    <Fact>
    Public Sub CreaBuscaPorIncotermYUrgenteAbreDuplicaYValida()
        Dim s As New Sitio()
        ' Both names share this prefix, so a search on it alone would match both. They differ only
        ' in the urgent flag set below.
        Dim prefijo = "Tipo " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim tipo = prefijo & " A", otro = prefijo & " B"
        s.Abrir("/forms/doc/doc_tipoDocumento.aspx")
        s.Enviar(Valores(tipo, "1", "1"), "imbGuardar")
        Assert.Equal(1, Contar(tipo))
        ' The posted rbl_mostrarInconterm "1" is checked as column mostrarIncoterm=1. esSalida is
        ' never posted by Valores, and the check expects it stored as 0.
        Assert.Equal(1, CInt(Conexion.f_obj_escalar("select count(*) from doc_tipoDocumento where tipoDocumento=@p0 and mostrarIncoterm=1 and esUrgente=1 and mostrarBodega=1 and esSalida=0", tipo)))
        s.Enviar(Nothing, "btn_nuevo")
        s.Enviar(Valores(otro, "1", "0"), "imbGuardar")
        Assert.Equal(1, Contar(otro))

        ' The Incoterm and urgent flags filter the search: only the urgent one of the two shows.
        s.Abrir("/forms/doc/doc_tipoDocumento.aspx")
        s.Enviar(Nothing, "btn_buscar")
        ' The prefix and Incoterm=1 match both types. Urgent=1 leaves only the first, since the
        ' second was saved with esUrgente "0".
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoDocumento", prefijo}, {"rbl_mostrarInconterm", "1"}, {"rbl_esUrgente", "1"}}, "imbGuardar")
        Dim grilla = Regex.Match(s.Html, "<table[^>]*grd.*?</table>", RegexOptions.Singleline).Value
        Assert.Contains(tipo, grilla)
        Assert.DoesNotContain(otro, grilla)

        ' Picking the row opens the record; a change is saved on it; duplicating saves a copy.
        s.ElegirFila(0)
        Assert.Equal(tipo, s.Valor("txt_tipoDocumento"))
        s.Enviar(New Dictionary(Of String, String) From {{"txt_tipoDocumento_codigo", "TDX"}}, "imbGuardar")
        Assert.Equal("TDX", Conexion.f_obj_escalar("select tipoDocumento_codigo from doc_tipoDocumento where tipoDocumento=@p0", tipo).ToString())
        ' The copy keeps the name, so counting by name rises to 2.
        s.Enviar(Nothing, "btn_duplicar")
        s.Enviar(Nothing, "imbGuardar")
        Assert.Equal(2, Contar(tipo))

        ' Saving with the name empty shows the required-field message and saves nothing.
        s.Enviar(Nothing, "btn_nuevo")
        ' Counts the whole table, because the empty name cannot be counted by name.
        Dim antes = CInt(Conexion.f_obj_escalar("select count(*) from doc_tipoDocumento"))
        ' Incoterm and urgent are "0" here, but every other field still holds the fixed values
        ' from Valores.
        s.Enviar(Valores("", "0", "0"), "imbGuardar")
        Assert.Equal(antes, CInt(Conexion.f_obj_escalar("select count(*) from doc_tipoDocumento")))
        Assert.Contains(Resources.res_mensajes.camposObligatorios, s.Html)
    End Sub

End Class
