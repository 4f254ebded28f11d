Imports System.Globalization

' Against the event service stand-in (stubs/fdsnws), started on a loopback port for each test.
Public Class RefreshTests
	Implements IDisposable

	Const Modena = "41235210|2026-12-14T07:45:33.870000|44.51|10.98|22.4|SURVEY-INGV||||ML|3.1|--|2 km SW Modena (MO)"
	Const Norcia = "41234561|2026-12-10T03:14:07.120000|42.85|13.09|9.8|SURVEY-INGV||||ML|2.6|--|3 km E Norcia (PG)"
	Const Firenze = "41235999|2026-12-15T20:40:00.000000|43.77|11.25|8.0|SURVEY-INGV||||Mw|4.2|--|Firenze (FI)"
	Const Messina = "41236001|2026-12-15T21:03:09.500000|38.12|15.65|11.2|SURVEY-INGV||||ML|2.3|--|Stretto di Messina (ME)"
	ReadOnly catalogo As String = IO.Path.GetTempFileName()
	ReadOnly servizio As Diagnostics.Process
	ReadOnly form As Terremoti.MainForm

	Public Sub New()
		' The labels give depth and magnitude with a dot, so the thread uses the invariant culture
		' whatever the machine's own.
		Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
		IO.File.WriteAllLines(catalogo, {Norcia, Modena})
		servizio = Diagnostics.Process.Start(New ProcessStartInfo("mono", $"""{IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "fdsnws.exe")}"" 0 ""{catalogo}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
		' The service prints its query URL as its first line of output only once it is listening,
		' so reading that line also waits for it to be ready.
		form = NuovaForm(indirizzo:=servizio.StandardOutput.ReadLine())
		form.Show()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		form.Dispose()
		If Not servizio.HasExited Then servizio.Kill()
		IO.File.Delete(catalogo)
	End Sub

	Private Function Etichette() As String
		Return String.Join(" / ", {"lblLuogo", "lblData", "lblOra", "lblProfondita", "lblMagnitudo"}.Select(Function(nome) form.Controls(nome).Text))
	End Function

	' The two minutes of tmrRefresh: 120 ticks, from a count of none.
	Private Sub DueMinuti(Optional ticks As Integer = 120)
		' Minuti is reset so that the count starts from none: 119 ticks leave the labels as they
		' are, and the 120th refreshes them.
		Terremoti.Subs.Minuti = 0
		For tick = 1 To ticks
			form.TmrRefreshTick(Nothing, EventArgs.Empty)
		Next
	End Sub

	<Fact>
	Public Sub ShowsTheNewestEvent()
		' Of the two catalog lines, the service returns the Modena event first because it sorts on
		' the Time column, newest first.
		Assert.Equal("2 km SW Modena (MO) / 14/12/2026 / 07:45:33 / 22.4 / 3.1 (ML)", Etichette())
	End Sub

	<Fact>
	Public Sub ANewEventShowsAtTheTwoMinuteRefresh()
		Dim prima = Etichette()
		IO.File.AppendAllLines(catalogo, {Firenze})
		DueMinuti(119)
		Assert.Equal(prima, Etichette())
		form.TmrRefreshTick(Nothing, EventArgs.Empty)
		' The depth is given as 8.0 in the catalog, and the label shows it as 8.
		Assert.Equal("Firenze (FI) / 15/12/2026 / 20:40:00 / 8 / 4.2 (Mw)", Etichette())
	End Sub

	<Fact>
	Public Sub ANewEventBringsTheWindowBackAndTheSameOneDoesNot()
		form.WindowState = FormWindowState.Minimized
		Attendi(Function() Not form.Visible)
		IO.File.AppendAllLines(catalogo, {Messina})
		' The new event brings the minimized window back; the second refresh returns the same
		' event, and that must leave the window hidden.
		DueMinuti()
		Attendi(Function() form.WindowState = FormWindowState.Normal)
		Assert.True(form.Visible)
		form.WindowState = FormWindowState.Minimized
		Attendi(Function() Not form.Visible)
		DueMinuti()
		' The condition never holds, so this only runs the form's messages for 500 ms, time enough
		' for a wrongly restored window to show.
		Attendi(Function() False, 500)
		Assert.False(form.Visible)
		Assert.Equal(FormWindowState.Minimized, form.WindowState)
	End Sub

	<Fact>
	Public Sub AnEmptyAnswerLeavesTheLabels()
		Dim prima = Etichette()
		' With an empty catalog the service answers 204 with no body.
		IO.File.WriteAllText(catalogo, "")
		DueMinuti()
		Assert.Equal(prima, Etichette())
	End Sub

	<Fact>
	Public Sub AServiceThatIsDownLeavesTheLabelsAndTheTimer()
		Dim prima = Etichette()
		servizio.Kill()
		servizio.WaitForExit()
		DueMinuti()
		Assert.Equal(prima, Etichette())
		' Subs.Indirizzo still points at the killed service, so this form's first load fails, and
		' its refresh timer must still be enabled.
		Using spenta = NuovaForm(indirizzo:=Terremoti.Subs.Indirizzo)
			spenta.Show()
			Assert.True(Campo(Of Timer)(spenta, "tmrRefresh").Enabled)
		End Using
	End Sub

End Class
