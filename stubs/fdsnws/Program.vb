' Stand-in for the INGV FDSN event web service, which can't be reached here: answers
' GET /fdsnws/event/1/query in the text format from a catalog file, one event a line, read at
' each request. Usage: fdsnws PORT CATALOG (PORT 0 takes a free one); prints the query URL.
Imports System.Globalization
Imports System.Net

Module Program
	Const Intestazione = "#EventID|Time|Latitude|Longitude|Depth/Km|Author|Catalog|Contributor|ContributorID|MagType|Magnitude|MagAuthor|EventLocationName"
	' Parameter, column, and whether it is a lower bound.
	ReadOnly Filtri = {("minmag", 10, True), ("maxmag", 10, False), ("mindepth", 4, True), ("maxdepth", 4, False),
		("minlat", 2, True), ("maxlat", 2, False), ("minlon", 3, True), ("maxlon", 3, False)}

	Sub Main(args As String())
		Dim porta = CInt(args(0))
		If porta = 0 Then
			Dim libera As New Sockets.TcpListener(IPAddress.Loopback, 0)
			libera.Start()
			porta = CType(libera.LocalEndpoint, IPEndPoint).Port
			libera.Stop()
		End If
		Dim server As New HttpListener
		server.Prefixes.Add($"http://127.0.0.1:{porta}/")
		server.Start()
		Console.WriteLine($"http://127.0.0.1:{porta}/fdsnws/event/1/query")
		Do
			Rispondi(server.GetContext(), args(1))
		Loop
	End Sub

	Sub Rispondi(contesto As HttpListenerContext, catalogo As String)
		Dim parametri = contesto.Request.QueryString
		Dim risposta = contesto.Response
		Dim testo = ""
		If contesto.Request.Url.AbsolutePath <> "/fdsnws/event/1/query" Then
			risposta.StatusCode = 404
		Else
			Try
				Dim eventi = IO.File.ReadAllLines(catalogo).Where(Function(riga) riga.Trim() <> "" AndAlso Not riga.StartsWith("#")).Select(Function(riga) riga.Split("|"c)).ToList()
				For Each filtro In Filtri
					If parametri(filtro.Item1) Is Nothing Then Continue For
					Dim limite = Numero(parametri(filtro.Item1))
					eventi = eventi.Where(Function(evento) If(filtro.Item3, Numero(evento(filtro.Item2)) >= limite, Numero(evento(filtro.Item2)) <= limite)).ToList()
				Next
				eventi = eventi.OrderByDescending(Function(evento) evento(1)).ToList()
				If parametri("limit") IsNot Nothing Then eventi = eventi.Take(Integer.Parse(parametri("limit"), CultureInfo.InvariantCulture)).ToList()
				If eventi.Count = 0 Then
					risposta.StatusCode = 204
				Else
					testo = Intestazione & vbLf & String.Join("", eventi.Select(Function(evento) String.Join("|", evento) & vbLf))
					risposta.ContentType = "text/plain; charset=utf-8"
				End If
			Catch ex As FormatException
				risposta.StatusCode = 400
				testo = "Bad parameter: " & ex.Message
			End Try
		End If
		Dim corpo = Text.Encoding.UTF8.GetBytes(testo)
		risposta.ContentLength64 = corpo.Length
		risposta.OutputStream.Write(corpo, 0, corpo.Length)
		risposta.Close()
	End Sub

	Function Numero(testo As String) As Double
		Return Double.Parse(testo, CultureInfo.InvariantCulture)
	End Function
End Module
