<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MainFormTests

	<Fact>
	Public Sub FormAndPictureShowTheResourceImages()
		Environment.SetEnvironmentVariable("USERPROFILE", IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()))
		Using form As New Terremoti.MainForm()
			Assert.Equal(16, form.Icon.Width)
			Dim picture = CType(form.Controls("pictureBox1"), PictureBox)
			Assert.Equal(New Drawing.Size(105, 39), picture.Image.Size)
		End Using
	End Sub

End Class
