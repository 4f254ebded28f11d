' Stand-in for Process.Start(url): Mono never hands a URL to the desktop, so this starts
' xdg-open with the URL as its one argument, without the shell.
Public Class Process
	Public Shared Function Start(url As String) As Global.System.Diagnostics.Process
		Return Global.System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & url & """") With {.UseShellExecute = False})
	End Function
End Class
