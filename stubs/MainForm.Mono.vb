' Stand-in for the way Windows shows a minimized window again: it raises no Resize for it, while
' Mono raises one with WindowState still Minimized, and MainFormResize would hide the window that
' NtfMainDoubleClick and MnuOWindowClick bring back.
Partial Class MainForm
	Private mostraMinimizzata As Boolean

	Protected Overrides Sub SetVisibleCore(value As Boolean)
		mostraMinimizzata = value AndAlso Not Visible AndAlso WindowState = FormWindowState.Minimized
		MyBase.SetVisibleCore(value)
		mostraMinimizzata = False
	End Sub

	Protected Overrides Sub OnResize(e As EventArgs)
		If Not mostraMinimizzata Then MyBase.OnResize(e)
	End Sub
End Class
