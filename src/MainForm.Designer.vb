Partial Class MainForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Designer variable used to keep track of non-visual components.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	
	''' <summary>
	''' Disposes resources used by the form.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	''' <summary>
	''' This method is required for Windows Forms designer support.
	''' Do not change the method contents inside the source code editor. The Forms designer might
	''' not be able to load this method if it was changed manually.
	''' </summary>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.label1 = New System.Windows.Forms.Label()
		Me.lblOra = New System.Windows.Forms.Label()
		Me.lblLuogo = New System.Windows.Forms.Label()
		Me.label3 = New System.Windows.Forms.Label()
		Me.lblData = New System.Windows.Forms.Label()
		Me.label4 = New System.Windows.Forms.Label()
		Me.lblProfondita = New System.Windows.Forms.Label()
		Me.label6 = New System.Windows.Forms.Label()
		Me.lblMagnitudo = New System.Windows.Forms.Label()
		Me.label8 = New System.Windows.Forms.Label()
		Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
		Me.pictureBox1 = New System.Windows.Forms.PictureBox()
		Me.ntfMain = New System.Windows.Forms.NotifyIcon(Me.components)
		Me.cmnuMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuOWindow = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
		CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.cmnuMain.SuspendLayout()
		Me.SuspendLayout()
		'
		'label1
		'
		Me.label1.Location = New System.Drawing.Point(12, 9)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(66, 15)
		Me.label1.TabIndex = 0
		Me.label1.Text = "Data evento"
		Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblOra
		'
		Me.lblOra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblOra.Location = New System.Drawing.Point(213, 9)
		Me.lblOra.Name = "lblOra"
		Me.lblOra.Size = New System.Drawing.Size(60, 15)
		Me.lblOra.TabIndex = 1
		Me.lblOra.Text = "00:00"
		Me.lblOra.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblLuogo
		'
		Me.lblLuogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLuogo.Location = New System.Drawing.Point(84, 59)
		Me.lblLuogo.Name = "lblLuogo"
		Me.lblLuogo.Size = New System.Drawing.Size(309, 15)
		Me.lblLuogo.TabIndex = 3
		Me.lblLuogo.Text = "..."
		Me.lblLuogo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'label3
		'
		Me.label3.Location = New System.Drawing.Point(38, 59)
		Me.label3.Name = "label3"
		Me.label3.Size = New System.Drawing.Size(40, 15)
		Me.label3.TabIndex = 2
		Me.label3.Text = "Luogo"
		Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblData
		'
		Me.lblData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblData.Location = New System.Drawing.Point(84, 9)
		Me.lblData.Name = "lblData"
		Me.lblData.Size = New System.Drawing.Size(92, 16)
		Me.lblData.TabIndex = 5
		Me.lblData.Text = "00:00"
		Me.lblData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'label4
		'
		Me.label4.Location = New System.Drawing.Point(182, 9)
		Me.label4.Name = "label4"
		Me.label4.Size = New System.Drawing.Size(25, 16)
		Me.label4.TabIndex = 4
		Me.label4.Text = "Ora"
		Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblProfondita
		'
		Me.lblProfondita.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblProfondita.Location = New System.Drawing.Point(84, 34)
		Me.lblProfondita.Name = "lblProfondita"
		Me.lblProfondita.Size = New System.Drawing.Size(60, 15)
		Me.lblProfondita.TabIndex = 7
		Me.lblProfondita.Text = "0.0"
		Me.lblProfondita.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'label6
		'
		Me.label6.Location = New System.Drawing.Point(12, 34)
		Me.label6.Name = "label6"
		Me.label6.Size = New System.Drawing.Size(66, 15)
		Me.label6.TabIndex = 6
		Me.label6.Text = "Profondità"
		Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblMagnitudo
		'
		Me.lblMagnitudo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblMagnitudo.Location = New System.Drawing.Point(213, 34)
		Me.lblMagnitudo.Name = "lblMagnitudo"
		Me.lblMagnitudo.Size = New System.Drawing.Size(60, 15)
		Me.lblMagnitudo.TabIndex = 9
		Me.lblMagnitudo.Text = "0.0"
		Me.lblMagnitudo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'label8
		'
		Me.label8.Location = New System.Drawing.Point(150, 34)
		Me.label8.Name = "label8"
		Me.label8.Size = New System.Drawing.Size(57, 15)
		Me.label8.TabIndex = 8
		Me.label8.Text = "Magnitudo"
		Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'tmrRefresh
		'
		Me.tmrRefresh.Interval = 1000
		AddHandler Me.tmrRefresh.Tick, AddressOf Me.TmrRefreshTick
		'
		'pictureBox1
		'
		Me.pictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.pictureBox1.Image = Immagini.grafico
		Me.pictureBox1.Location = New System.Drawing.Point(287, 9)
		Me.pictureBox1.Name = "pictureBox1"
		Me.pictureBox1.Size = New System.Drawing.Size(105, 39)
		Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.pictureBox1.TabIndex = 10
		Me.pictureBox1.TabStop = False
		AddHandler Me.pictureBox1.DoubleClick, AddressOf Me.PictureBox1DoubleClick
		'
		'ntfMain
		'
		Me.ntfMain.ContextMenuStrip = Me.cmnuMain
		Me.ntfMain.Icon = Immagini.icona
		Me.ntfMain.Text = "Terremoti"
		AddHandler Me.ntfMain.DoubleClick, AddressOf Me.NtfMainDoubleClick
		AddHandler Me.ntfMain.MouseDown, AddressOf Me.NtfMainMouseDown
		'
		'cmnuMain
		'
		Me.cmnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOWindow, Me.mnuExit})
		Me.cmnuMain.Name = "cmnuMain"
		Me.cmnuMain.Size = New System.Drawing.Size(149, 48)
		'
		'mnuOWindow
		'
		Me.mnuOWindow.Name = "mnuOWindow"
		Me.mnuOWindow.Size = New System.Drawing.Size(148, 22)
		Me.mnuOWindow.Text = "&Open window"
		AddHandler Me.mnuOWindow.Click, AddressOf Me.MnuOWindowClick
		'
		'mnuExit
		'
		Me.mnuExit.Name = "mnuExit"
		Me.mnuExit.Size = New System.Drawing.Size(148, 22)
		Me.mnuExit.Text = "E&xit"
		AddHandler Me.mnuExit.Click, AddressOf Me.MnuExitClick
		'
		'MainForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(405, 93)
		Me.Controls.Add(Me.pictureBox1)
		Me.Controls.Add(Me.lblMagnitudo)
		Me.Controls.Add(Me.label8)
		Me.Controls.Add(Me.lblProfondita)
		Me.Controls.Add(Me.label6)
		Me.Controls.Add(Me.lblData)
		Me.Controls.Add(Me.label4)
		Me.Controls.Add(Me.lblLuogo)
		Me.Controls.Add(Me.label3)
		Me.Controls.Add(Me.lblOra)
		Me.Controls.Add(Me.label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.Icon = Immagini.icona
		Me.MaximizeBox = False
		Me.Name = "MainForm"
		Me.Opacity = 0.9
		Me.Text = "Terremoti"
		AddHandler Me.FormClosing, AddressOf Me.MainFormFormClosing
		AddHandler Me.Load, AddressOf Me.MainFormLoad
		AddHandler Me.ResizeEnd, AddressOf Me.MainFormResizeEnd
		AddHandler Me.Resize, AddressOf Me.MainFormResize
		CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.cmnuMain.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
	Private mnuExit As System.Windows.Forms.ToolStripMenuItem
	Private mnuOWindow As System.Windows.Forms.ToolStripMenuItem
	Private cmnuMain As System.Windows.Forms.ContextMenuStrip
	Private ntfMain As System.Windows.Forms.NotifyIcon
	Private pictureBox1 As System.Windows.Forms.PictureBox
	Private tmrRefresh As System.Windows.Forms.Timer
	Private label8 As System.Windows.Forms.Label
	Private lblMagnitudo As System.Windows.Forms.Label
	Private label6 As System.Windows.Forms.Label
	Private lblProfondita As System.Windows.Forms.Label
	Private label4 As System.Windows.Forms.Label
	Private lblData As System.Windows.Forms.Label
	Private label3 As System.Windows.Forms.Label
	Private lblLuogo As System.Windows.Forms.Label
	Private lblOra As System.Windows.Forms.Label
	Private label1 As System.Windows.Forms.Label
End Class
