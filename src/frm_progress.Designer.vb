<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_progress
	Inherits System.Windows.Forms.Form

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.Info1 = New System.Windows.Forms.Label()
		Me.Info2 = New System.Windows.Forms.Label()
		Dim PictureBox1 As System.Windows.Forms.PictureBox = New System.Windows.Forms.PictureBox()
		CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PictureBox1
		'
		PictureBox1.Image = Global.ObdeZo.My.Resources.Resources.MW
		PictureBox1.Location = New System.Drawing.Point(12, 12)
		PictureBox1.Name = "PictureBox1"
		PictureBox1.Size = New System.Drawing.Size(96, 40)
		PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		PictureBox1.TabIndex = 1
		PictureBox1.TabStop = False
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(12, 58)
		Me.ProgressBar1.MarqueeAnimationSpeed = 0
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(289, 15)
		Me.ProgressBar1.TabIndex = 0
		'
		'Info1
		'
		Me.Info1.AutoSize = True
		Me.Info1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Info1.Location = New System.Drawing.Point(114, 12)
		Me.Info1.Name = "Info1"
		Me.Info1.Size = New System.Drawing.Size(48, 18)
		Me.Info1.TabIndex = 2
		Me.Info1.Text = "Label1"
		'
		'Info2
		'
		Me.Info2.AutoSize = True
		Me.Info2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Info2.Location = New System.Drawing.Point(114, 34)
		Me.Info2.Name = "Info2"
		Me.Info2.Size = New System.Drawing.Size(48, 18)
		Me.Info2.TabIndex = 3
		Me.Info2.Text = "Label1"
		'
		'frm_progress
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(313, 85)
		Me.Controls.Add(Me.Info2)
		Me.Controls.Add(Me.Info1)
		Me.Controls.Add(PictureBox1)
		Me.Controls.Add(Me.ProgressBar1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frm_progress"
		Me.Opacity = 0.7R
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.TopMost = True
		CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents Info1 As System.Windows.Forms.Label
	Private WithEvents Info2 As System.Windows.Forms.Label

End Class
