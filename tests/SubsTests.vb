Imports Terremoti

Public Class SubsTests

	<Fact>
	Public Sub SettingsSavedAreReadBack()
		' The form is made only for its fresh USERPROFILE and INI, and is disposed at once.
		NuovaForm().Dispose()
		Subs.Indirizzo = "http://localhost:8080/query"
		Subs.Parametri = "minmag=3&format=text"
		Subs.wTop = 42
		Subs.wLeft = 17
		SaveINI(IniFile())
		' The fields are cleared so that the values asserted below can come only from ReadINI.
		Subs.Indirizzo = Nothing : Subs.Parametri = Nothing : Subs.wTop = 0 : Subs.wLeft = 0
		ReadINI(IniFile())
		Assert.Equal("http://localhost:8080/query", Subs.Indirizzo)
		Assert.Equal("minmag=3&format=text", Subs.Parametri)
		Assert.Equal(42, Subs.wTop)
		Assert.Equal(17, Subs.wLeft)
	End Sub

	<Fact>
	Public Sub MissingSettingsGiveTheDefaultsAndTopKeepsItsLeadingNumber()
		NuovaForm().Dispose()
		IO.File.Delete(IniFile().Replace("\", "/"))
		ReadINI(IniFile())
		Assert.Equal("http://webservices.ingv.it/fdsnws/event/1/query", Subs.Indirizzo)
		Assert.EndsWith("&format=text&limit=1", Subs.Parametri)
		Assert.Equal(0, Subs.wTop)
		' A Top of "120px" reads as 120, since only its leading number counts, while an empty Left
		' reads as 0.
		setIniString("Window", "Top", "120px", IniFile())
		setIniString("Window", "Left", "", IniFile())
		ReadINI(IniFile())
		Assert.Equal(120, Subs.wTop)
		Assert.Equal(0, Subs.wLeft)
		' setIniString returns False when the folder that should hold the file does not exist.
		Assert.False(setIniString("Window", "Top", "1", Cartella & "/manca/terremoti.ini"))
	End Sub

	<Fact>
	Public Sub GetElementReadsTheValueOfTheElementWithThatId()
		NuovaForm().Dispose()
		' The first input has another id, so the value read can only come from the element whose
		' id matches.
		Dim doc = CreateDocument(UrlDi("pagina.html", "<html><body><input id=""altro"" value=""1""><input id=""magnitudo"" value=""4.1""></body></html>"))
		Assert.Equal("4.1", getElement(doc, "magnitudo"))
	End Sub

End Class
