' Each test's own USERPROFILE, with the program's INI pointing Indirizzo at a page or service.
Friend Module Profilo
	Friend Cartella As String

	' A MainForm made as the program makes it, in a new USERPROFILE; its INI points Indirizzo at
	' indirizzo, or at an empty page.
	Friend Function NuovaForm(Optional indirizzo As String = Nothing) As Terremoti.MainForm
		Cartella = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
		IO.Directory.CreateDirectory(Cartella)
		Environment.SetEnvironmentVariable("USERPROFILE", Cartella)
		Terremoti.Subs.Minuti = 0
		Dim form As New Terremoti.MainForm()
		If indirizzo Is Nothing Then indirizzo = UrlDi("pagina.txt", "")
		Terremoti.Subs.setIniString("Parametri", "Indirizzo", indirizzo, IniFile())
		Return form
	End Function

	' A file:// URL to a file with this text in the test's folder.
	Friend Function UrlDi(nome As String, testo As String) As String
		IO.File.WriteAllText(IO.Path.Combine(Cartella, nome), testo)
		Return New Uri(IO.Path.Combine(Cartella, nome)).AbsoluteUri
	End Function

	Friend Function IniFile() As String
		Return Terremoti.Subs.userFolder & Terremoti.Subs.INI_FILE
	End Function

	Friend Function Campo(Of T)(form As Terremoti.MainForm, nome As String) As T
		Return CType(GetType(Terremoti.MainForm).GetField(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), T)
	End Function

	' Runs the form's messages until fatto holds or the time is up.
	Friend Sub Attendi(fatto As Func(Of Boolean), Optional ms As Integer = 5000)
		Dim attesa = Stopwatch.StartNew()
		Do Until fatto() OrElse attesa.ElapsedMilliseconds > ms
			Application.DoEvents()
			Threading.Thread.Sleep(10)
		Loop
	End Sub
End Module
