''' <summary>
''' Lets the user pick a project base folder and a folder-name pattern, shows that folder's tree and
''' the matching project directories, and keeps a sorted history of folder/pattern pairs in
''' My.Settings.PathSettings. loadPathSettings parses the stored string into pathSettings, which is
''' bound to cbxBaseFolder through bindingSource1. Choosing an entry copies its key and value into
''' tbxBaseFolder and tbxPattern, and their handlers refresh ExpTree1 and, through p_WMProjects, the
''' project list. The pattern can be typed, dragged from the tree, taken from the tree's context
''' menu or built with the {y}/{p} buttons. On OK the folder and pattern go to p_WMProjects and
''' savePathSettings writes the dictionary back.
''' </summary>
Public Class frm_ProjectStructure
    ''' <summary>
    ''' PATTERN_DELIMITER separates a folder from its pattern and ENTRY_DELIMITER separates entries.
    ''' "A**{y}\{p}??B**" holds folder A with pattern {y}\{p} and folder B with an empty pattern.
    ''' </summary>
    Const PATTERN_DELIMITER As String = "**"
    Const ENTRY_DELIMITER As String = "??"

    ' Objekt für die Projektliste
    Private p_WMProjects = New wm_Projects
    ''' <summary>
    ''' True after btnCancel, or after OK when the folder does not exist; False when OK finds the
    ''' folder.
    ''' </summary>
    Public cancel As Boolean
    ''' <summary>
    ''' Keys are base folders and values their patterns; because the dictionary is sorted, a key's
    ''' position in Keys is its index in cbxBaseFolder.
    ''' </summary>
    Private pathSettings As SortedDictionary(Of String, String)
    Private bindingSource1 As BindingSource
    ''' <summary>
    ''' Index of the folder to select, found with IndexOf on the sorted keys, so it is -1 when the
    ''' folder is not a key.
    ''' </summary>
    Private p_selectedItem As Integer

    ''' <summary>
    ''' pathSettings is still Nothing here; loadPathSettings builds the dictionary and a new binding
    ''' source during Load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' instantiate the binding source class with an initialized data source 
        bindingSource1 = New BindingSource(Me.pathSettings, Nothing)
    End Sub


#Region " FolderBrowserDialog "


    ''' <summary>
    ''' The dialog opens at the folder in the combo box; on OK the chosen folder is added with an
    ''' empty pattern, or kept with its stored pattern if already present, and selected.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            With FolderBrowserDialog1
                .SelectedPath = Me.cbxBaseFolder.Text
                Dim i As DialogResult = .ShowDialog
                If i = Windows.Forms.DialogResult.OK Then
                    Me.addPathSetting(.SelectedPath, "")
                End If

            End With
        Catch ex As Exception
            MsgBox(ex)
        End Try
    End Sub

#End Region

#Region " tbxBaseFolder "


    Private Sub tbxBaseFolder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxBaseFolder.Enter
        statusLabel1.Text = My.Settings.prj_status_basefolder
    End Sub


    Private Sub tbxBaseFolder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxBaseFolder.Leave
        statusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' For an existing folder the tree is rooted there and the context menu is attached to the
    ''' top-level nodes; otherwise a single "-" node marks that nothing can be shown.
    ''' </summary>
    Private Sub tbxBaseFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxBaseFolder.TextChanged
        If IO.Directory.Exists(sender.Text) Then
            ExpTree1.ShowTree(sender.Text, True)
            For Each TN As TreeNode In ExpTree1.Nodes
                TN.ContextMenuStrip = ContextMenuStrip1
            Next

        Else
            ExpTree1.Nodes.Clear()
            ExpTree1.Nodes.Add("-")
        End If

    End Sub

    Private Sub tbxBaseFolder_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxBaseFolder.Validated
        ErrorProvider1.SetError(sender, "")
    End Sub

#End Region

#Region " Projektliste aktualisieren "


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        updateProjectList()
    End Sub

    ''' <summary>
    ''' Asks p_WMProjects for the project directories under the combo box folder that match
    ''' tbxPattern, and counts the nodes added. Zero results leave a "-" node; three results put "3
    ''' Projektverzeichnisse gefunden" in the status bar.
    ''' </summary>
    Private Sub updateProjectList()
        ' Projektliste aktualisieren
        Dim anzahl As Integer = 0
        Dim prjList As List(Of String) = p_WMProjects.
                getProjectList(Me.cbxBaseFolder.Text, Me.tbxPattern.Text)
        Me.TreeViewProjectList.Nodes.Clear()
        Try
            For Each projNm As String In prjList
                Me.TreeViewProjectList.Nodes.Add(projNm)
                anzahl += 1
            Next
        Catch ex As Exception

        End Try
        If anzahl = 0 Then
            Me.TreeViewProjectList.Nodes.Add("-")
        Else
            statusLabel1.Text = String.Format("{0} Projektverzeichnisse gefunden", anzahl)
        End If

    End Sub


#End Region

#Region " Pattern des Verzeichnisnamens "


    Private Sub tbxPattern_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxPattern.Enter
        statusLabel1.Text = My.Settings.prj_status_scheme
    End Sub

    ''' <summary>
    ''' Selects the path segment around the caret. The 0-based SelectionStart is passed to 1-based
    ''' InStr/InStrRev, and the 1-based position of a separator equals the 0-based index of the
    ''' character after it. Example: "ab\cd\ef" with the caret at 4 gives posPrev 3 and posNext
    ''' 6-1=5, so "cd" is selected.
    ''' </summary>
    Private Sub tbxPattern_SmartSelect(Optional moveleft As Boolean = False)

        Try
            If Me.tbxPattern.Text = "" Then
                Exit Sub
            End If


            If InStr(Me.tbxPattern.Text, IO.Path.DirectorySeparatorChar) = 0 Then
                ' kein SeparatorChar im Suchmuster: nichts selektieren
                Exit Sub
            End If


            Dim pos As Integer = Me.tbxPattern.SelectionStart
            ' rechts vom Cursor beginnen
            If moveleft Then
                pos = InStrRev(Me.tbxPattern.Text, "\", pos)
                If pos > 0 Then
                    pos -= 1
                Else
                    pos = 1
                End If
            End If
            Dim posPrev As Integer = InStrRev(Me.tbxPattern.Text, "\", pos)
            If posPrev = 0 Then
                posPrev = 1
            End If
            ' nach dem nächsten Separator suchen
            Dim posNext As Integer = InStr(pos + 1, Me.tbxPattern.Text, "\")
            If posNext = 0 Then
                posNext = Len(Me.tbxPattern.Text)
            Else
                posNext -= 1
            End If

            ' hier Text selektieren
            With Me.tbxPattern
                .SelectionStart = posPrev
                If posNext > posPrev Then
                    .SelectionLength = posNext - posPrev
                End If

            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Removes one leading separator, so "\{y}" becomes "{y}". It then hands the pattern to
    ''' p_WMProjects and refreshes the project list.
    ''' </summary>
    Private Sub tbxPattern_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxPattern.Leave
        statusLabel1.Text = ""
        If Microsoft.VisualBasic.Left(Me.tbxPattern.Text, 1) = IO.Path.DirectorySeparatorChar Then
            Me.tbxPattern.Text = Microsoft.VisualBasic.Mid(Me.tbxPattern.Text, 2)
        End If

        p_WMProjects.projectSearchPattern = Me.tbxPattern.Text
        Me.updateProjectList()

    End Sub


#End Region

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged, which fills tbxBaseFolder and tbxPattern
    ''' from the chosen pair. DisplayMember and ValueMember name KeyValuePair properties because the
    ''' binding source lists the dictionary's pairs.
    ''' </summary>
    Private Sub frm_ProjectStructure_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        p_WMProjects = New wm_Projects


        ' Laden der Einstellungen
        loadPathSettings()

        With cbxBaseFolder
            .DisplayMember = "Key"
            .ValueMember = "Value"
            .DataSource = bindingSource1
        End With
        cbxBaseFolder.SelectedIndex = p_selectedItem

    End Sub

    ''' <summary>
    ''' Entries with an empty folder, such as the single empty piece an empty setting splits into,
    ''' are skipped, and text after a second "**" in an entry is ignored. A folder stored twice
    ''' makes Add throw, because this loop has no Try.
    ''' </summary>
    Private Sub loadPathSettings()

        Dim sPathSettings = My.Settings.PathSettings
        Me.pathSettings = New SortedDictionary(Of String, String)

        Dim pathList() As String = Split(sPathSettings, ENTRY_DELIMITER)
        For ip As Integer = 0 To pathList.Length - 1
            Dim settings() As String = Split(pathList(ip), PATTERN_DELIMITER)
            Dim K As String = ""
            Dim v As String = ""
            If settings.Length >= 1 Then
                K = settings(0)
            End If
            If settings.Length >= 2 Then
                v = settings(1)
            End If
            If K <> "" Then
                ' dieser Eintrag ist valide
                pathSettings.Add(K, v)
            End If
        Next

        ' auf 18 Items reduzieren
        Try
            ' Keeps the first 18 keys in sorted order by removing the element at index 18 once per
            ' surplus entry. With 20 entries, i runs 19 and 20, so two removals leave 18.
            Dim count As Integer = Me.pathSettings.Count
            If count > 18 Then
                For i As Integer = 19 To count

                    Me.pathSettings.Remove(Me.pathSettings.ElementAt(18).Key)

                Next

            End If

        Catch ex As Exception

        End Try
        ' The two defaults are added after pruning, so the list can hold up to 20 entries. The
        ' current base directory gets its current search pattern.
        If Not pathSettings.ContainsKey(p_WMProjects.
                defaultProjectBaseDirectory) Then
            ' Defaults sind nicht dabei: also setzen
            pathSettings.Add(
                    p_WMProjects.defaultProjectBaseDirectory, "")
        End If

        If Not pathSettings.ContainsKey(p_WMProjects.
                projectBaseDirectory) Then
            ' Defaults sind nicht dabei: also setzen
            pathSettings.Add(p_WMProjects.projectBaseDirectory,
                    p_WMProjects.projectSearchPattern)
        End If

        p_selectedItem = pathSettings.Keys.ToList.
                IndexOf(p_WMProjects.projectBaseDirectory)

        ' A new BindingSource is needed because pathSettings now refers to a new dictionary.
        ' Assigning it to DataSource rebuilds the combo box items.
        Me.bindingSource1 = New BindingSource(Me.pathSettings, Nothing)
        bindingSource1.ResetBindings(False)
        cbxBaseFolder.DataSource = bindingSource1


    End Sub

    ''' <summary>
    ''' An existing folder keeps its stored pattern. Rebinding puts a new folder in its sorted
    ''' position, and setting SelectedIndex loads that folder's stored pattern into tbxPattern
    ''' through SelectedIndexChanged.
    ''' </summary>
    Private Sub addPathSetting(path As String, pattern As String)
        If Not Me.pathSettings.ContainsKey(path) Then
            Me.pathSettings.Add(path, pattern)
        End If
        ' Suchstring wird durch 'path' geändert.
        ' es wird nur aktualisiert, wenn tbxPattern.leave kommt.

        bindingSource1 = New BindingSource(Me.pathSettings, Nothing)
        bindingSource1.ResetBindings(False)
        p_selectedItem = pathSettings.Keys.ToList.IndexOf(path)
        cbxBaseFolder.DataSource = bindingSource1
        cbxBaseFolder.SelectedIndex = p_selectedItem

    End Sub


    ''' <summary>
    ''' Joins the pairs as folder**pattern entries separated by "??". The folder shown in the combo
    ''' box is saved with the current tbxPattern text instead of its stored value. Example: {A:"",
    ''' B:"x"} with B shown and tbxPattern "{p}" gives "A**??B**{p}".
    ''' </summary>
    Private Sub savePathSettings()

        Dim sPathSettings As String = ""

        For Each kvp As KeyValuePair(Of String, String) In Me.pathSettings
            If sPathSettings.Length > 0 Then
                sPathSettings &= ENTRY_DELIMITER
            End If
            If kvp.Key = Me.cbxBaseFolder.Text Then
                sPathSettings &= kvp.Key & PATTERN_DELIMITER & _
                    Me.tbxPattern.Text
            Else
                sPathSettings &= kvp.Key & PATTERN_DELIMITER & kvp.Value
            End If
        Next
        My.Settings.PathSettings = sPathSettings
        My.Settings.Save()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.cancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' With an existing folder, the folder and pattern are passed to p_WMProjects and the form
    ''' closes. Otherwise an error is shown and cancel becomes True. Both paths end in
    ''' savePathSettings; only a failing CreateDirectory leaves before saving.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cancel = False
        If IO.Directory.Exists(Me.cbxBaseFolder.Text) Then

            Try
                IO.Directory.CreateDirectory(Me.cbxBaseFolder.Text)
            Catch ex As Exception
                ErrorProvider1.SetError(Me.cbxBaseFolder, "Ordner kann nicht erstellt werden")
                Exit Sub
            End Try
            p_WMProjects.projectBaseDirectory = Me.cbxBaseFolder.Text
            p_WMProjects.projectSearchPattern = Me.tbxPattern.Text
            ErrorProvider1.SetError(Me.cbxBaseFolder, "")
            Me.Close()
        Else
            ErrorProvider1.SetError(Me.cbxBaseFolder, "Der Pfad existiert nicht!")
            Me.cancel = True

        End If
        savePathSettings()
    End Sub


    Private Sub TreeViewProjectList_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewProjectList.AfterSelect
        ' A node's text is a project name; projectDirectory turns it into the path shown in
        ' tbxPrjPath.
        Me.tbxPrjPath.Text = p_WMProjects.projectDirectory(e.Node.Text)
    End Sub

    ''' <summary>
    ''' Uses the selected node's path relative to the root node as the pattern. Example: root "R"
    ''' and path "R\a\b" give "\a\b" and then "a\b". With no node selected, the Try turns the
    ''' failure into a prompt to select one.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) _
            Handles ToolStripMenuItem1.Click
        Try

            Dim newFolderPath As String = Mid(ExpTree1.
                    SelectedNode.FullPath, Len(ExpTree1.Nodes(0).Text) + 1)
            If Microsoft.VisualBasic.Left(newFolderPath, 1) =
                        IO.Path.DirectorySeparatorChar Then
                newFolderPath = Mid(newFolderPath, 2)
            End If
            Me.tbxPattern.Text = newFolderPath
        Catch ex As Exception
            MsgBox("Markieren Sie zunächst ein Verzeichnis im dargestellten Baum")
        End Try
    End Sub

    Private Sub ExpTree1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) _
        Handles ExpTree1.NodeMouseClick
        ' A right click does not change a TreeView's SelectedNode by itself, so the clicked node
        ' is selected here for the context menu command to act on.
        DirectCast(sender, ExpTree).SelectedNode = e.Node
    End Sub

    Private Sub btnY_Click(sender As Object, e As EventArgs) Handles btnY.Click
        tbxPattern_InsertText("{y}")
    End Sub

    ''' <summary>
    ''' Replaces the segment holding the caret with the token. Example: "a\b\c" with the caret at 3
    ''' gives posPrev 2 and posNext 4, Remove(2,1) drops "b", and the insert gives "a\{y}\c". With
    ''' the caret at 0 the replaced segment runs to the first separator, so "ab\c" becomes "{y}\c".
    ''' </summary>
    Private Sub tbxPattern_InsertText(textToInsert As String)

        With Me.tbxPattern

            Dim posPrev As Integer
            Dim posNext As Integer
            If .Text <> String.Empty Then
                If .SelectionStart = 0 Then
                    posPrev = InStrRev(.Text, "\", 1)
                    If posPrev = 0 Then
                        posNext = InStr(1, .Text, "\")
                    Else
                        posNext = InStr(posPrev, .Text, "\")
                    End If
                Else
                    posPrev = InStrRev(.Text, "\", .SelectionStart)
                    posNext = InStr(.SelectionStart, .Text, "\")
                End If
                ' The last segment ends at the text's end, as if a separator followed it.
                If posNext = 0 Then
                    posNext = .Text.Length + 1
                End If


                ' When both positions are 0, for text with no separator and the caret at 0,
                ' posNext was set to length+1 above. Nothing is removed then, so the token goes in
                ' front of the whole text.
                If posPrev <> posNext Then
                    .Text = .Text.Remove(posPrev, posNext - posPrev - 1)
                End If
                .Text = .Text.Insert(posPrev, textToInsert)
            Else
                .Text = textToInsert
            End If
        End With
    End Sub

    Private Sub btnP_Click(sender As Object, e As EventArgs) Handles btnP.Click
        tbxPattern_InsertText("{p}")
    End Sub

    ''' <summary>
    ''' Asks only when the folder differs from the default or a pattern is set. Yes resets both,
    ''' adds and selects the default folder's entry and refreshes the list.
    ''' </summary>
    Private Sub btnDefaults_Click(sender As Object, e As EventArgs) Handles btnDefaults.Click
        Dim wmp = p_WMProjects
        If Me.cbxBaseFolder.Text <> wmp.defaultProjectBaseDirectory _
            Or wmp.projectSearchPattern <> "" Then

            Dim answer As MsgBoxResult = MsgBox(
                "Soll das Projektverzeichnis auf den Standard zurückgesetzt werden?",
                vbYesNo + vbQuestion, "Projektverzeichnis zurücksetzen?")
            If answer = MsgBoxResult.Yes Then
                ' Projektverzeichnis wird auf die Defaulteinstellung
                ' zurückgesetzt.
                wmp.projectBaseDirectory = wmp.defaultProjectBaseDirectory
                Me.cbxBaseFolder.Text = wmp.projectBaseDirectory
                wmp.projectSearchPattern = ""
                Me.tbxPattern.Text = ""
                Me.tbxPrjPath.Text = wmp.projectBaseDirectory
                Me.tbxPattern.Text = wmp.projectSearchPattern
                addPathSetting(Me.tbxPrjPath.Text,
                        Me.tbxPattern.Text)
                updateProjectList()
            End If
        End If

    End Sub

    Private Sub ExpTree1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles ExpTree1.AfterSelect

    End Sub


    ''' <summary>
    ''' Drags the node's path as text, with every occurrence of the root node's text removed. Root
    ''' "R" and node "R\a" give "\a"; tbxPattern drops the leading separator when it loses focus.
    ''' </summary>
    Private Sub ExpTree1_ItemDrag(sender As Object, e As ItemDragEventArgs) _
        Handles ExpTree1.ItemDrag

        Dim draggedNode As TreeNode = DirectCast(e.Item, TreeNode)
        Dim targetText As String = draggedNode.FullPath
        targetText = Replace(targetText, draggedNode.TreeView.Nodes(0).Text, "")

        Me.DoDragDrop(targetText, DragDropEffects.Copy)
    End Sub

    ''' <summary>
    ''' Only text data is accepted, which matches what ExpTree1_ItemDrag sends.
    ''' </summary>
    Private Sub tbxPattern_DragEnter(sender As Object, e As DragEventArgs) _
        Handles tbxPattern.DragEnter
        If (e.Data.GetDataPresent(DataFormats.Text)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub tbxPattern_DragDrop(sender As Object, e As DragEventArgs) _
        Handles tbxPattern.DragDrop
        ' The drop replaces the whole pattern instead of inserting at the caret.
        Me.tbxPattern.Text = e.Data.GetData(DataFormats.Text).ToString


    End Sub

    Private Sub tbxPattern_TextChanged(sender As Object, e As EventArgs) _
        Handles tbxPattern.TextChanged

    End Sub

    ''' <summary>
    ''' SelectedItem is a KeyValuePair read late-bound. Setting tbxBaseFolder redraws the folder
    ''' tree, and setting tbxPattern fills in that folder's stored pattern.
    ''' </summary>
    Private Sub cbxBaseFolder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxBaseFolder.SelectedIndexChanged
        Me.tbxBaseFolder.Text = Me.cbxBaseFolder.SelectedItem.key
        Me.tbxPattern.Text = Me.cbxBaseFolder.SelectedItem.value
    End Sub
End Class
