''' <summary>
''' Each test makes its form through NuovaForm, which gives it a fresh USERPROFILE and INI, then
''' calls the form's handlers directly and checks what is shown or saved. A form's position goes
''' into the INI when it closes and is read back by the next MainForm, so in the position test the
''' first Using block must end before the second form is made. Minimizing hides the form and shows
''' the tray icon, and each restore handler must undo both. The chart test puts a fake xdg-open
''' first on PATH and checks what that script records.
''' </summary>
Public Class MainFormTests

	<Fact>
	Public Sub FormAndPictureShowTheResourceImages()
		Using form = NuovaForm()
			Assert.Equal(16, form.Icon.Width)
			Assert.Equal(New Drawing.Size(105, 39), Campo(Of PictureBox)(form, "pictureBox1").Image.Size)
		End Using
	End Sub

	<Fact>
	Public Sub WindowOpensWhereItWasClosed()
		Using form = NuovaForm()
			form.Show()
			form.Location = New Drawing.Point(234, 123)
			form.Close()
		End Using
		' Made with New, not NuovaForm, so the same USERPROFILE, and the INI the first form wrote
		' on closing, stay in use.
		Using form As New Terremoti.MainForm()
			form.Show()
			Assert.Equal(New Drawing.Point(234, 123), form.Location)
		End Using
	End Sub

	<Fact>
	Public Sub PositionBeyondTheScreenFallsToItsEdge()
		Using form = NuovaForm()
			Dim schermo = Screen.PrimaryScreen.Bounds
			Terremoti.Subs.setIniString("Window", "Top", CStr(schermo.Height + 50), IniFile())
			form.Show()
			' A Top 50 pixels past the screen height is pulled back so that the window's bottom
			' lies on the screen's bottom edge.
			Assert.Equal(schermo.Height - form.Height, form.Top)
		End Using
	End Sub

	<Fact>
	Public Sub MinimizedWindowHidesToTheTrayAndComesBack()
		Using form = NuovaForm()
			Dim ntfMain = Campo(Of NotifyIcon)(form, "ntfMain")
			form.Show()
			For Each riapri In New EventHandler() {AddressOf form.NtfMainDoubleClick, AddressOf form.MnuOWindowClick}
				form.WindowState = FormWindowState.Minimized
				Attendi(Function() Not form.Visible)
				Assert.True(ntfMain.Visible)
				riapri(ntfMain, EventArgs.Empty)
				Attendi(Function() form.WindowState = FormWindowState.Normal)
				Assert.True(form.Visible)
				Assert.False(ntfMain.Visible)
			Next
			form.Location = New Drawing.Point(77, 66)
			form.MnuExitClick(Nothing, EventArgs.Empty)
			Assert.True(form.IsDisposed)
			Assert.Equal("66", Terremoti.Subs.getIniString("Window", "Top", "", IniFile()))
			Assert.Equal("77", Terremoti.Subs.getIniString("Window", "Left", "", IniFile()))
		End Using
	End Sub

	<Fact>
	Public Sub ChartOpensInTheDesktopBrowser()
		Using form = NuovaForm()
			Dim registro = IO.Path.Combine(Cartella, "aperto")
			' The script writes its argument count, a colon and its first argument, so "1:" plus
			' the whole URL shows that the URL arrived as one argument with its quotes removed.
			UrlDi("xdg-open", "#!/bin/sh" & vbLf & "echo ""$#:$1"" > """ & registro & """" & vbLf)
			Diagnostics.Process.Start("chmod", "+x """ & IO.Path.Combine(Cartella, "xdg-open") & """").WaitForExit()
			Dim path = Environment.GetEnvironmentVariable("PATH")
			Environment.SetEnvironmentVariable("PATH", Cartella & ":" & path)
			Try
				form.PictureBox1DoubleClick(Nothing, EventArgs.Empty)
			Finally
				Environment.SetEnvironmentVariable("PATH", path)
			End Try
			' xdg-open runs as a separate process, so the test waits up to 10 seconds for the
			' file's trailing newline, the sign that the script has finished writing.
			Attendi(Function() IO.File.Exists(registro) AndAlso IO.File.ReadAllText(registro).EndsWith(vbLf), 10000)
			Assert.Equal("1:http://www.charts.example/index.asp?id=32505" & vbLf, IO.File.ReadAllText(registro))
		End Using
	End Sub

End Class
