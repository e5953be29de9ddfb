Imports System.IO

' Job 8: creating the request, with the numbering, contact, deadline, state and mail rules it rests on.
Public Class CrearTests
    ' Signs in as ana, picks the client, the branch and the equipment when given, and creates the request.
    Private Shared Function Crear(ByVal cliente As String, ByVal sucursal As String, ByVal equipo As String, ByVal ParamArray pares() As String) As Sitio
        ' The branch is posted only when it is not already selected, since the client's first
        ' branch starts chosen.
        Dim s As Sitio = Sitio.ConCliente(cliente)
        If s.Elegido("drpSucursal") <> sucursal Then s.Enviar("drpSucursal", "drpSucursal", sucursal)
        If equipo <> "" Then s.Enviar("drpEquipo", "drpEquipo", equipo)
        ' An empty event target makes this a plain submit with btnCrear as the clicked button. The
        ' caller's pairs are written last, so they can replace the default reason or set
        ' drpSubtipo and drpPrioridad.
        s.Enviar("", {"btnCrear", "Crear", "txtMotivo", "No arranca"}.Concat(pares).ToArray())
        Return s
    End Function

    Private Shared Function Ultima() As DataRow
        Return Sitio.Fila("select * from doc_documento order by id desc limit 1")
    End Function

    Private Shared Function Siguiente(ByVal prefijo As String) As Integer
        ' Uses the same query as doc_documento_solicitud.f_strInsertar. Called just before a
        ' create, it predicts the number that request will get, because the tests run one at a
        ' time against one database.
        Return CInt(Sitio.Fila("select coalesce(max(documento_numero),0)+1 from doc_documento where prefijo=@p0 and eid='E1'", prefijo)(0))
    End Function

    Private Shared Function Plazo(ByVal solicitud As DataRow) As Double
        ' Hours from the request date to its deadline, rounded. The contract equipment gives 4;
        ' priority 3 with no equipment gives 24.
        Return Math.Round((CDate(solicitud("fechaLimite_fh")) - CDate(solicitud("fecha_fh"))).TotalHours)
    End Function

    <Fact>
    Public Sub Crear_GuardaNumeraNotificaYMuestraLaSolicitud()
        ' Read before creating, because the create itself raises the next number.
        Dim intNumero As Integer = Siguiente("REC")
        Dim s As Sitio = Crear("1", "1", "1")
        Dim r As DataRow = Ultima()
        Assert.Equal("REC - " & intNumero, s.Texto("lbl_nuevaSOL"))
        Assert.Equal(intNumero, r("documento_numero"))
        ' Each column is turned into a string so the check holds whatever numeric type the driver
        ' returns.
        Assert.Equal({"E1", "1", "1", "1", "1", "2", "2", "1", "3", "No arranca", "No arranca"},
                     {r("eid"), r("id_usuario"), r("id_tercero_cliente"), r("id_sucursal"), r("id_equipo"), r("id_prioridadDocumento"), r("id_estadoTipoDocumento"), r("id_departamentoSolicitud"), r("id_medioSolicitud"), r("documento_solicitud"), r("motivoServicio")}.Select(Function(v) CStr(v)))
        ' Contact of the equipment, e-mail and fax of the branch; the contract's 4 hours instead of the priority's 8.
        Assert.Equal({"Eva Planta", "Nave 1", "555-1110", "norte@localhost", "555-1101", "5"},
                     {r("solicitante"), r("direccion"), r("telefono"), r("email"), r("fax"), r("id_zona")}.Select(Function(v) CStr(v)))
        Assert.Equal(4.0, Plazo(r))
        Assert.Equal(r("fechaLimite_fh"), r("fechaSugerida_fh"))
        ' The "&" in the PDF link is HTML-encoded in the page, hence "&amp;".
        Assert.Contains("id=" & CStr(r("id")) & "&amp;exportPDF=1", s.Html)
        Assert.Contains("OT.aspx?sol=" & CStr(r("id")), s.Html)
        Assert.True(s.Muestra("hyp_nuevaSOL"))
        ' The regex cuts out just the btnCrear input tag, so a "disabled" elsewhere on the page
        ' cannot satisfy the check.
        Assert.Contains("disabled", Regex.Match(s.Html, "<input[^>]*btnCrear[^>]*>").Value)
        ' Single requires exactly one delivered file that holds the uid, so both a missing mail
        ' and a second mail for the same request fail the test.
        Dim strCorreo As String = Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("MAILDIR"), "new")).Select(Function(f) File.ReadAllText(f)).Single(Function(t) t.Contains(CStr(r("uid"))))
        Assert.Contains("To: norte@localhost", strCorreo)
        Assert.Contains("Subject: REC - " & intNumero & ": Abierta", strCorreo)
    End Sub

    <Fact>
    Public Sub Crear_NumeraCadaPrefijoEnSuEmpresa()
        ' Both numbers are taken first. The SOL request must get its own next number and leave
        ' REC's unchanged.
        Dim intSol As Integer = Siguiente("SOL"), intRec As Integer = Siguiente("REC")
        Crear("1", "1", "", "drpSubtipo", "1")
        Assert.Equal(intSol, Ultima()("documento_numero"))
        Assert.Equal(intRec, Siguiente("REC"))
    End Sub

    <Fact>
    Public Sub Crear_SinEquipo_ContactoDeLaSucursalOElUsuarioYPlazoDeLaPrioridad()
        ' Without equipment there is no contract, so the priority's hours set the deadline.
        Crear("1", "1", "", "drpPrioridad", "3")
        Dim r As DataRow = Ultima()
        Assert.Equal({"Pedro Norte", "Norte 1", "norte@localhost", "3"}, {r("solicitante"), r("direccion"), r("email"), r("id_zona")}.Select(Function(v) CStr(v)))
        Assert.Equal(24.0, Plazo(r))
        ' A branch with no contact gives the user's name and e-mail.
        Crear("1", "2", "")
        r = Ultima()
        Assert.Equal({"Ana Pérez", "Sur 2", "ana@localhost"}, {r("solicitante"), r("direccion"), r("email")}.Select(Function(v) CStr(v)))
    End Sub

    <Fact>
    Public Sub Crear_SiElCorreoFallaMuestraElMensajeYLaSolicitudQueda()
        Dim intNumero As Integer = Siguiente("REC")
        ' The branch has no e-mail address.
        Dim s As Sitio = Crear("2", "3", "")
        ' A message is shown, yet the row is still stored with the expected number, because the
        ' insert happens before the mail is sent.
        Assert.NotEmpty(s.Texto("lbl_mensaje"))
        Assert.False(s.Muestra("hyp_nuevaOT"))
        Assert.DoesNotContain("disabled", Regex.Match(s.Html, "<input[^>]*btnCrear[^>]*>").Value)
        Assert.Equal(intNumero, Ultima()("documento_numero"))
    End Sub

    <Fact>
    Public Sub Crear_ClienteSinSucursales_ContactoDelCliente()
        ' The branch list is empty; no validator script runs here to stop the post.
        Dim s As Sitio = Crear("5", "", "")
        ' A client with no branches is stored with id_sucursal 0, and its contact details come
        ' from the client itself.
        Dim r As DataRow = Ultima()
        Assert.Equal("REC - " & CStr(r("documento_numero")), s.Texto("lbl_nuevaSOL"))
        Assert.Equal({"5", "0", "Zoe Zeta", "Camino 5", "zeta@localhost", "5"},
                     {r("id_tercero_cliente"), r("id_sucursal"), r("solicitante"), r("direccion"), r("email"), r("id_zona")}.Select(Function(v) CStr(v)))
    End Sub
End Class
