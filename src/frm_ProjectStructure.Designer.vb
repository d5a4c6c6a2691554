<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ProjectStructure
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ProjectStructure))
        Me.tbxPattern = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.tbxBaseFolder = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TreeViewProjectList = New System.Windows.Forms.TreeView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbxPrjPath = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnP = New System.Windows.Forms.Button()
        Me.btnY = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.cbxBaseFolder = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ExpTree1 = New ObdeZo.ExpTree()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbxPattern
        '
        Me.tbxPattern.AllowDrop = True
        Me.tbxPattern.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxPattern.Location = New System.Drawing.Point(155, 250)
        Me.tbxPattern.Margin = New System.Windows.Forms.Padding(4)
        Me.tbxPattern.Name = "tbxPattern"
        Me.tbxPattern.Size = New System.Drawing.Size(468, 24)
        Me.tbxPattern.TabIndex = 1
        Me.tbxPattern.Text = "{y}\{p}\statik\AlveNo"
        Me.ToolTip1.SetToolTip(Me.tbxPattern, "Das Suchmuster wird verwendet, um Projekte aus einer Verzeichnisstruktur zu find" & _
        "en und die Projektdaten aus einem der Unterverzeichnisse zu laden.")
        '
        'tbxBaseFolder
        '
        Me.tbxBaseFolder.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "prj_user_Basefolder", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbxBaseFolder.Location = New System.Drawing.Point(156, 223)
        Me.tbxBaseFolder.Margin = New System.Windows.Forms.Padding(4)
        Me.tbxBaseFolder.Name = "tbxBaseFolder"
        Me.tbxBaseFolder.Size = New System.Drawing.Size(468, 22)
        Me.tbxBaseFolder.TabIndex = 3
        Me.tbxBaseFolder.Text = My.MySettings.Default.prj_user_Basefolder
        Me.tbxBaseFolder.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 18)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = My.MySettings.Default.prj_BaseFolder
        '
        'TreeViewProjectList
        '
        Me.TreeViewProjectList.Location = New System.Drawing.Point(155, 318)
        Me.TreeViewProjectList.Margin = New System.Windows.Forms.Padding(4)
        Me.TreeViewProjectList.Name = "TreeViewProjectList"
        Me.TreeViewProjectList.Size = New System.Drawing.Size(468, 152)
        Me.TreeViewProjectList.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(652, 15)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 25)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "..."
        Me.ToolTip1.SetToolTip(Me.Button1, "Ordner auswählen...")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Button2
        '
        Me.Button2.AutoSize = True
        Me.Button2.Image = My.Resources.Resources.reload_2x
        Me.Button2.Location = New System.Drawing.Point(56, 324)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(91, 48)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = My.MySettings.Default.Prj_ProjectList
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.Button2.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 577)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(736, 25)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "ddd"
        '
        'statusLabel1
        '
        Me.statusLabel1.Name = "statusLabel1"
        Me.statusLabel1.Size = New System.Drawing.Size(153, 20)
        Me.statusLabel1.Text = "ToolStripStatusLabel1"
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(556, 535)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(68, 28)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(632, 535)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(92, 28)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 478)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 17)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Projekt-Pfad"
        '
        'tbxPrjPath
        '
        Me.tbxPrjPath.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tbxPrjPath.Location = New System.Drawing.Point(155, 474)
        Me.tbxPrjPath.Margin = New System.Windows.Forms.Padding(4)
        Me.tbxPrjPath.Multiline = True
        Me.tbxPrjPath.Name = "tbxPrjPath"
        Me.tbxPrjPath.ReadOnly = True
        Me.tbxPrjPath.Size = New System.Drawing.Size(468, 50)
        Me.tbxPrjPath.TabIndex = 15
        Me.tbxPrjPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(179, 28)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 24)
        Me.ToolStripMenuItem1.Text = "Als Suchmuster"
        '
        'btnP
        '
        Me.btnP.AutoSize = True
        Me.btnP.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnP.Location = New System.Drawing.Point(209, 282)
        Me.btnP.Margin = New System.Windows.Forms.Padding(4)
        Me.btnP.Name = "btnP"
        Me.btnP.Size = New System.Drawing.Size(47, 28)
        Me.btnP.TabIndex = 18
        Me.btnP.Text = "{p}"
        Me.ToolTip1.SetToolTip(Me.btnP, "Platzhalter für Projektnamen einsetzen")
        Me.btnP.UseVisualStyleBackColor = True
        '
        'btnY
        '
        Me.btnY.AutoSize = True
        Me.btnY.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnY.Location = New System.Drawing.Point(155, 282)
        Me.btnY.Margin = New System.Windows.Forms.Padding(4)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(47, 28)
        Me.btnY.TabIndex = 19
        Me.btnY.Text = "{y}"
        Me.ToolTip1.SetToolTip(Me.btnY, "Platzhalter für das aktuelle Jahr einsetzen")
        Me.btnY.UseVisualStyleBackColor = True
        '
        'btnDefaults
        '
        Me.btnDefaults.Image = My.Resources.Resources.circle
        Me.btnDefaults.Location = New System.Drawing.Point(155, 532)
        Me.btnDefaults.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(35, 25)
        Me.btnDefaults.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.btnDefaults, "Standard setzen")
        Me.btnDefaults.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(16, 250)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(115, 52)
        Me.TextBox1.TabIndex = 21
        Me.TextBox1.Text = My.MySettings.Default.prj_Scheme
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Location = New System.Drawing.Point(16, 47)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(115, 52)
        Me.TextBox2.TabIndex = 22
        Me.TextBox2.Text = My.MySettings.Default.prj_FolderStructure
        '
        'cbxBaseFolder
        '
        Me.cbxBaseFolder.FormattingEnabled = True
        Me.cbxBaseFolder.Location = New System.Drawing.Point(155, 15)
        Me.cbxBaseFolder.Name = "cbxBaseFolder"
        Me.cbxBaseFolder.Size = New System.Drawing.Size(469, 24)
        Me.cbxBaseFolder.TabIndex = 23
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(649, 194)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 24
        Me.Button3.Text = "load"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(649, 223)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 25
        Me.Button4.Text = "save"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ExpTree1
        '
        Me.ExpTree1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ExpTree1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExpTree1.HideSelection = False
        Me.ExpTree1.HotTracking = True
        Me.ExpTree1.Location = New System.Drawing.Point(155, 47)
        Me.ExpTree1.Margin = New System.Windows.Forms.Padding(4)
        Me.ExpTree1.Name = "ExpTree1"
        Me.ExpTree1.NodeContextMenuStrip = Me.ContextMenuStrip1
        Me.ExpTree1.Size = New System.Drawing.Size(468, 170)
        Me.ExpTree1.Sorted = True
        Me.ExpTree1.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ExpTree1, "Ziehen Sie ein Verzeichnis in das Suchmuster, um es als Grundlage für die Projekts" & _
        "truktur zu verwenden.")
        '
        'frm_ProjectStructure
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(736, 602)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.cbxBaseFolder)
        Me.Controls.Add(Me.tbxPrjPath)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.btnY)
        Me.Controls.Add(Me.btnP)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ExpTree1)
        Me.Controls.Add(Me.TreeViewProjectList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbxBaseFolder)
        Me.Controls.Add(Me.tbxPattern)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm_ProjectStructure"
        Me.Text = My.MySettings.Default.prj_Structure
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbxPattern As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tbxBaseFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TreeViewProjectList As System.Windows.Forms.TreeView
    Friend WithEvents ExpTree1 As ExpTree
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbxPrjPath As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnY As System.Windows.Forms.Button
    Friend WithEvents btnP As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnDefaults As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents cbxBaseFolder As ComboBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button3 As Button
End Class
