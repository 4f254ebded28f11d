' Shows fields from the latest entry of a pipe-separated text response in labels, refreshes them
' on a timer, and hides to a tray icon when minimized. On load, the saved window position is read
' from an INI file in the per-user folder that the constructor creates, and it is written back on
' close. Each refresh calls doRefresh and then fillData, which parses result's body text. A new ID
' makes it beep and restore the window.
Public Partial Class MainForm
	
	Private Luogo, Contenuto As String
	Private DataOra(), Contenuti(), LastID() As String
	Private Id As String
	Private Profondita, Magnitudo As Single
	
	Sub New()
		' The Me.InitializeComponent call is required for Windows Forms designer support.
		Me.InitializeComponent()
		
		userFolder=Environ("USERPROFILE") + "\Application Data\wellera\terremoti\"
		
		' Error 75 is expected when the folder already exists; any other error only shows a
		' message, and construction continues.
		Try
			MkDir(userFolder)
		Catch
			Select Case Err.Number
			Case 75	' Cartella già esistente
			Case Else
				MsgBox("Impossibile creare la directory di salvataggio...",MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical,"Errore")
			End Select
		End Try
		
	End Sub
	
	Sub MainFormFormClosing(sender As Object, e As FormClosingEventArgs)
		wTop=Me.Top
		wLeft=Me.Left
		SaveINI(userFolder & INI_FILE)
	End Sub
	
	Sub MainFormLoad(sender As Object, e As EventArgs)
		ReadINI(userFolder & INI_FILE)
		' A stored position off the primary screen is reset so the window sits against the bottom
		' or right edge.
		If wTop<0 or wTop>Screen.PrimaryScreen.Bounds.Height Then wTop = Screen.PrimaryScreen.Bounds.Height-Me.Height
		If wLeft<0 or wLeft>Screen.PrimaryScreen.Bounds.Width Then wLeft = Screen.PrimaryScreen.Bounds.Width-Me.Width
		Me.Top = wTop
		Me.Left = wLeft
		doRefresh
		tmrRefresh.Enabled=true
		fillData
	End Sub
	
	Sub TmrRefreshTick(sender As Object, e As EventArgs)
		Minuti+=1
		' The timer fires every 1000 ms, so MAX_REFRESH ticks make the two-minute refresh period.
		If Minuti = MAX_REFRESH Then
			Minuti=0
			doRefresh
			fillData
		End If
	End Sub
	
	Sub fillData
		Try
			Contenuto=result.Body.InnerText
			Contenuti = Contenuto.Split("|"c)
			lblLuogo.Text=Contenuti(24)
			LastID=Contenuti(12).Split(" "c)
			' Id starts as Nothing, which compares as an empty string, so the first successful
			' parse also beeps and shows the window.
			If Id<>LastID(1) Then
				Id=LastID(1)
				Beep
				NtfMainDoubleClick(ntfMain,new EventArgs)
			End If
			DataOra=Contenuti(13).Split("T"c)
			' Reorders the date part, e.g. 2020-05-17 becomes 17/05/2020.
			lblData.Text=Mid(DataOra(0),9,2) & "/" & Mid(DataOra(0),6,2) & "/" & Mid(DataOra(0),1,4)
			lblOra.Text=Mid(DataOra(1),1,8)
			lblProfondita.Text=CStr(Val(Contenuti(16)))
			lblMagnitudo.Text=Val(Contenuti(22)).ToString & " (" & Contenuti(21) & ")"
		Catch
		End Try
	End Sub
	
	Sub MnuOWindowClick(sender As Object, e As EventArgs)
		ntfMain.Visible=False
		Me.Visible=True
		Me.WindowState=FormWindowState.Normal
	End Sub
	
	Sub MnuExitClick(sender As Object, e As EventArgs)
		Application.Exit
	End Sub
	
	
	Sub MainFormResize(sender As Object, e As EventArgs)
		If Me.WindowState = FormWindowState.Minimized Then
			ntfMain.Visible=True
			Me.Visible=False
		End If
	End Sub
	
	Sub NtfMainDoubleClick(sender As Object, e As EventArgs)
		ntfMain.Visible=False
		Me.Visible=True
		Me.WindowState=FormWindowState.Normal
	End Sub
	
	Sub NtfMainMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
		If e.Button = MouseButtons.Right Then
			cmnuMain.Show
		End If
	End Sub
	
	Sub MainFormResizeEnd(sender As Object, e As EventArgs)
		' Toggling TopMost brings the form to the front without leaving it always on top.
		Me.TopMost=True
		Me.TopMost=False
	End Sub
	
	Sub PictureBox1DoubleClick(sender As Object, e As EventArgs)
		Process.Start("http://www.charts.example/index.asp?id=32505")
	End Sub
End Class
