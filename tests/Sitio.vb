' The tests share one database and site: they run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the running site as a browser does: keeps the cookies and posts the form back with the
' values it holds, changed by the given name/value pairs.
Public Class Sitio
    Private ReadOnly cliente As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Private url As Uri
    Public Html As String

    ' Mono sends the validators' script only to a browser it knows.
    Public Sub New()
        cliente.DefaultRequestHeaders.Add("User-Agent", "Mozilla/5.0 Chrome/120.0")
    End Sub

    Public Shared Function Entrar(ByVal usuario As String, Optional ByVal clave As String = "demo") As Sitio
        Dim s As New Sitio()
        s.Recibir(s.cliente.GetAsync("http://127.0.0.1:8085/").Result)
        s.Enviar("", "txt_usuario", usuario, "txt_clave", clave, "btn_ingresar", "Ingresar")
        Return s
    End Function

    ' Signs in as ana and picks the client, unless the list starts on it.
    Public Shared Function ConCliente(ByVal cliente As String) As Sitio
        Dim s As Sitio = Entrar("ana")
        If s.Elegido("drpCliente") <> cliente Then s.Enviar("drpCliente", "drpCliente", cliente)
        Return s
    End Function

    Private Sub Recibir(ByVal respuesta As HttpResponseMessage)
        url = respuesta.RequestMessage.RequestUri
        Html = respuesta.Content.ReadAsStringAsync().Result
    End Sub

    Public Sub Enviar(ByVal objetivo As String, ByVal ParamArray pares() As String)
        Dim campos As New Dictionary(Of String, String) From {{"__EVENTTARGET", objetivo}, {"__EVENTARGUMENT", ""}}
        For Each m As Match In Regex.Matches(Html, "<input([^>]*)>")
            Dim a As String = m.Groups(1).Value
            If a.Contains("type=""submit""") OrElse (a.Contains("type=""radio""") AndAlso Not a.Contains("checked")) Then Continue For
            campos(Atributo(a, "name")) = Atributo(a, "value")
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""(\w+)""")
            If Elegido(m.Groups(1).Value) IsNot Nothing Then campos(m.Groups(1).Value) = Elegido(m.Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea[^>]*name=""(\w+)""[^>]*>\r?\n?([^<]*)<")
            campos(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For i As Integer = 0 To pares.Length - 1 Step 2
            campos(pares(i)) = pares(i + 1)
        Next
        Recibir(cliente.PostAsync(url, New FormUrlEncodedContent(campos)).Result)
    End Sub

    Private Shared Function Atributo(ByVal etiqueta As String, ByVal nombre As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(etiqueta, " " & nombre & "=""([^""]*)""").Groups(1).Value)
    End Function

    Private Function Lista(ByVal nombre As String) As String
        Return Regex.Match(Html, "<select name=""" & nombre & """.*?</select>", RegexOptions.Singleline).Value
    End Function

    ' The option values of a list, in order.
    Public Function Opciones(ByVal nombre As String) As String()
        Return Regex.Matches(Lista(nombre), "value=""([^""]*)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ' The selected value of a list (its first option when none is marked), Nothing when it is empty.
    Public Function Elegido(ByVal nombre As String) As String
        Dim m As Match = Regex.Match(Lista(nombre), "selected=""selected"" value=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, Opciones(nombre).FirstOrDefault())
    End Function

    ' The text of an element, Nothing when it is not rendered.
    Public Function Texto(ByVal id As String) As String
        Dim m As Match = Regex.Match(Html, "id=""" & id & """[^>]*>([^<]*)<")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    Public Function Muestra(ByVal id As String) As Boolean
        Return Html.Contains("id=""" & id & """")
    End Function

    Public Shared Function Fila(ByVal sql As String, ByVal ParamArray valores() As Object) As DataRow
        Return capadatos.BaseDatos.f_dtt(sql, valores).Rows.Cast(Of DataRow).FirstOrDefault()
    End Function
End Class
