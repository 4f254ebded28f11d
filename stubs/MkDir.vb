' Stand-in for the VB runtime's MkDir, whose Mono version gives error 57, not 75 as on Windows,
' where the folder exists.
Public Module MkDirStandIn
	Public Sub MkDir(Path As String)
		If IO.Directory.Exists(Path) Then Err.Raise(75)
		FileSystem.MkDir(Path)
	End Sub
End Module
