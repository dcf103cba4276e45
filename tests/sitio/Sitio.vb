Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Drives a page of the running site the way a browser without script does: keeps the session
''' cookie, posts the page's fields back (view state included) with the values typed in.
''' </summary>
Public Class Sitio
    Public Shared ReadOnly Base As String = If(Environment.GetEnvironmentVariable("SAMM_URL"), "http://127.0.0.1:8061")
    Private ReadOnly m_cli As HttpClient
    Public Property Html As String = ""
    Public Property Url As String = ""
    ''' <summary>Joins the several values of one field (a multiple list): "1" &amp; Separador &amp; "4".</summary>
    Public Const Separador As String = ChrW(1)

    Public Sub New()
        m_cli = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = True})
        m_cli.Timeout = TimeSpan.FromSeconds(120)
    End Sub

    Public Sub Abrir(ByVal p_ruta As String)
        Url = Base & p_ruta
        Dim r = m_cli.GetAsync(Url).Result
        Html = r.Content.ReadAsStringAsync().Result
        If Not r.IsSuccessStatusCode Then Throw New Exception("GET " & p_ruta & ": " & CInt(r.StatusCode) & " " & Html)
    End Sub

    ''' <summary>The full name of the field whose name ends with the given id (e.g. "txt_marca").</summary>
    Public Function Nombre(ByVal p_id As String) As String
        For Each m As Match In Regex.Matches(Html, "name=""([^""]*)""")
            Dim n = WebUtility.HtmlDecode(m.Groups(1).Value)
            If n = p_id OrElse n.EndsWith("$" & p_id) Then Return n
        Next
        Throw New Exception("No field " & p_id & " in " & Url)
    End Function

    ''' <summary>The values a browser would post: hidden and text inputs, checked boxes, selected options; none of a disabled field.</summary>
    Private Function Campos() As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim tag = m.Value
            Dim n = Atributo(tag, "name"), t = Atributo(tag, "type").ToLower()
            If n = "" OrElse t = "submit" OrElse t = "image" OrElse t = "button" OrElse Regex.IsMatch(tag, "\bdisabled\b") Then Continue For
            If (t = "checkbox" OrElse t = "radio") AndAlso Not Regex.IsMatch(tag, "\bchecked\b") Then Continue For
            d(n) = If(t = "checkbox" AndAlso Atributo(tag, "value") = "", "on", Atributo(tag, "value"))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b[^>]*>.*?</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim tag = Regex.Match(m.Value, "<select\b[^>]*>").Value
            Dim n = Atributo(tag, "name")
            If Regex.IsMatch(tag, "\bdisabled\b") Then Continue For
            Dim sel = Regex.Matches(m.Value, "<option\b[^>]*selected[^>]*>", RegexOptions.IgnoreCase).Cast(Of Match)().Select(Function(o) Atributo(o.Value, "value")).ToList()
            ' A single list with nothing marked posts its first option; a multiple one posts what is marked.
            If sel.Count = 0 AndAlso Not Regex.IsMatch(tag, "\bmultiple\b") Then
                Dim o = Regex.Match(m.Value, "<option\b[^>]*>", RegexOptions.IgnoreCase)
                If o.Success Then sel.Add(Atributo(o.Value, "value"))
            End If
            If n <> "" AndAlso sel.Count > 0 Then d(n) = String.Join(Separador, sel)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b[^>]*>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim n = Atributo(m.Value, "name")
            If n <> "" Then d(n) = Regex.Replace(WebUtility.HtmlDecode(m.Groups(1).Value), "^\r?\n", "")
        Next
        Return d
    End Function

    Private Shared Function Atributo(ByVal p_tag As String, ByVal p_nombre As String) As String
        Dim m = Regex.Match(p_tag, "\b" & p_nombre & "\s*=\s*""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), "")
    End Function

    ''' <summary>Posts the page back with these values (keys are field ids) and, if given, a clicked button.</summary>
    Public Sub Enviar(ByVal p_valores As IDictionary(Of String, String), Optional ByVal p_boton As String = "")
        Dim d = Campos()
        If p_valores IsNot Nothing Then
            For Each kv In p_valores
                Dim n = Nombre(kv.Key)
                If kv.Value Is Nothing Then d.Remove(n) Else d(n) = kv.Value
            Next
        End If
        If p_boton <> "" Then
            Dim n = Nombre(p_boton)
            Dim tag = Entrada(n)
            If Atributo(tag, "type").ToLower() = "image" Then
                d(n & ".x") = "1" : d(n & ".y") = "1"
            Else
                d(n) = Atributo(tag, "value")
            End If
        End If
        Publicar(d)
    End Sub

    ''' <summary>Posts these fields to the page's form action.</summary>
    Private Sub Publicar(ByVal d As Dictionary(Of String, String))
        Dim accion = Regex.Match(Html, "<form\b[^>]*action=""([^""]*)""").Groups(1).Value
        Dim destino = If(accion = "", Url, New Uri(New Uri(Url), WebUtility.HtmlDecode(accion)).ToString())
        Dim r = m_cli.PostAsync(destino, New FormUrlEncodedContent(Pares(d))).Result
        Html = r.Content.ReadAsStringAsync().Result
        Url = destino
        If Not r.IsSuccessStatusCode Then Throw New Exception("POST " & destino & ": " & CInt(r.StatusCode) & " " & Html)
    End Sub

    Private Shared Function Pares(ByVal d As Dictionary(Of String, String)) As IEnumerable(Of KeyValuePair(Of String, String))
        Return d.SelectMany(Function(kv) kv.Value.Split(Separador).Select(Function(v) New KeyValuePair(Of String, String)(kv.Key, v)))
    End Function

    ''' <summary>Picks row N (from 0) of the grid of records.</summary>
    Public Sub ElegirFila(ByVal p_fila As Integer)
        Dim m = Regex.Match(Html, "__doPostBack\(&#39;([^&]*grd)&#39;,&#39;Select\$" & p_fila & "&#39;\)")
        If Not m.Success Then m = Regex.Match(Html, "__doPostBack\('([^']*grd)','Select\$" & p_fila & "'\)")
        If Not m.Success Then Throw New Exception("No row " & p_fila & " in the grid")
        EnviarEvento(m.Groups(1).Value, "Select$" & p_fila)
    End Sub

    Public Sub EnviarEvento(ByVal p_destino As String, ByVal p_argumento As String)
        Dim d = Campos()
        d("__EVENTTARGET") = p_destino
        d("__EVENTARGUMENT") = p_argumento
        Publicar(d)
    End Sub

    Private Function Entrada(ByVal p_nombre As String) As String
        Return Regex.Match(Html, "<input\b[^>]*name=""" & Regex.Escape(p_nombre) & """[^>]*>").Value
    End Function

    ''' <summary>The value of the text box with this id.</summary>
    Public Function Valor(ByVal p_id As String) As String
        Dim n = Nombre(p_id)
        Dim tag = Entrada(n)
        Return Atributo(tag, "value")
    End Function
End Class
