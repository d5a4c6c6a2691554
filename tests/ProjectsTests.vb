''' <summary>
''' Tests wm_Projects: its settings, which are read from the user INI before the program INI and
''' written to the user INI, and its listing of project folders through patterns with {y} and {p}.
''' Further tests cover project creation and the new-project, structure and load/save dialogs. Tests
''' that depend on stored settings call ResetSettings first. The dialogs are shown non-modally and
''' driven by setting controls and clicking buttons directly.
''' </summary>
Public Class ProjectsTests

    ''' <summary>
    ''' {y} in a pattern stands for the current year, so folders are made under this year's name.
    ''' </summary>
    Private ReadOnly p_year As String = CStr(Now.Year)

    Private Shared Function texts(nodes As IEnumerable) As String()
        ' Late binding reads Text from tree nodes, list items or subitems alike.
        Return nodes.Cast(Of Object).Select(Function(n) CStr(n.Text)).ToArray
    End Function

    ''' <summary>
    ''' Answers the next message box: its modal loop runs the timer, which closes the newest form.
    ''' </summary>
    Private Shared Sub answerMessageBox(answer As DialogResult)
        ' Stopping first makes the handler fire only once. The timer has to be started before the
        ' call that opens the message box, as at 872, since that call blocks until the box closes.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Application.OpenForms.Cast(Of Form).Last.DialogResult = answer
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub KeepsProjectSettingsInSettingsFiles()
        ResetSettings()
        Dim baseFolder As String = NewFolder()
        Dim projects As Object = CreateObject("ObdeZo.wm_Projects")
        projects.projectBaseDirectory = baseFolder
        projects.projectSearchPattern = "{y}\{p}"
        projects.activeProject = "A1"
        ' The values survive reset, because they come back from the stored settings.
        projects.reset()
        Assert.Equal("A1", projects.activeProject)

        ' A fresh object reads what the first one stored.
        Dim again As Object = CreateObject("ObdeZo.wm_Projects")
        Assert.Equal(baseFolder, again.projectBaseDirectory)
        Assert.Equal("{y}\{p}", again.projectSearchPattern)
        Assert.Equal("A1", again.activeProject)
        Assert.Equal(Basics.Paths.DefaultProjectDirectory, again.defaultProjectBaseDirectory)
    End Sub

    <Fact>
    Public Sub UserSettingsComeBeforeProgramSettingsAndWritesKeepOtherLines()
        ResetSettings()
        ' With no stored settings, the active project is "Standard".
        Assert.Equal("Standard", New ObdeZo.wm_Projects().activeProject)

        File.WriteAllLines(Basics.Paths.AlveNoIniFile, {"[Project]", "ActiveProject=Programm", "SearchPattern=Archiv\{p}"})
        ' The user file has a leading comment line, a lower-case section and key, and spaces
        ' around "=". "Benutzer" must still win over the program file. SearchPattern is missing
        ' from the user file, so it comes from the program file.
        File.WriteAllLines(Basics.Paths.AlveNoUserIniFile, {"; Benutzer", "[project]", "activeproject = Benutzer", "[Andere]", "Wert=1"})
        Dim projects As New ObdeZo.wm_Projects
        Assert.Equal("Benutzer", projects.activeProject)
        Assert.Equal("Archiv\{p}", projects.projectSearchPattern)

        projects.activeProject = "Neu"
        projects.projectSearchPattern = "{p}"
        ' Writes go only to the user file. The existing key is replaced in place, in the writer's
        ' spelling. The new key goes after the section's last key, before [Andere]. The comment
        ' line and the other section stay as they were.
        Assert.Equal({"; Benutzer", "[project]", "ActiveProject=Neu", "SearchPattern={p}", "[Andere]", "Wert=1"}, File.ReadAllLines(Basics.Paths.AlveNoUserIniFile))
    End Sub

    <Fact>
    Public Sub ListsProjectFoldersFoundByPattern()
        ' P3 has no statik subfolder, so the pattern skips it.
        Dim baseFolder As String = NewFolder(Path.Combine(p_year, "P2", "statik"), Path.Combine(p_year, "P1", "statik"), Path.Combine(p_year, "P3"))
        Dim projects As Object = CreateObject("ObdeZo.wm_Projects")
        ' The names come sorted, although P2 was created first.
        Assert.Equal({"P1", "P2"}, CType(projects.getProjectArray(baseFolder, "{y}\{p}\statik"), String()))
    End Sub

    <Fact>
    Public Sub ProjectListWithoutPatternWithSubfolderOrWithNoMatch()
        ResetSettings()
        Dim baseFolder As String = NewFolder("A", Path.Combine("B", "pdf"), Path.Combine("C", "pdf"))
        Dim projects As New ObdeZo.wm_Projects
        ' An empty pattern lists every subfolder, and "{p}\pdf" only those holding pdf. A pattern
        ' that matches nothing gives {"-"}.
        Assert.Equal({"A", "B", "C"}, projects.getProjectArray(baseFolder, ""))
        Assert.Equal({"B", "C"}, projects.getProjectArray(baseFolder, "{p}\pdf"))
        Assert.Equal({"-"}, projects.getProjectArray(baseFolder, "{p}\fehlt"))

        projects.projectBaseDirectory = baseFolder
        projects.projectSearchPattern = ""
        projects.activeProject = "B"
        ' The index is 0-based within {"A", "B", "C"}. B is 1, 2 selects C, and the out-of-range 9
        ' falls back to "Standard".
        Assert.Equal(1, projects.activeProjectIndex)
        projects.activeProjectIndex = 2
        Assert.Equal("C", projects.activeProject)
        projects.activeProjectIndex = 9
        Assert.Equal("Standard", projects.activeProject)

        projects.projectSearchPattern = "{y}\{p}\statik"
        ' The pattern is filled in with the year and the project name below the base folder.
        Assert.Equal(Path.Combine(baseFolder, p_year & "\P1\statik"), projects.projectDirectory("P1"))
    End Sub

    <Fact>
    Public Sub CreatesProjectFolderWithInfoAndMakesItActive()
        ResetSettings()
        Dim baseFolder As String = NewFolder()
        Dim projects As Object = CreateObject("ObdeZo.wm_Projects")
        projects.projectBaseDirectory = baseFolder
        Assert.True(CBool(projects.createProject("Halle", "Neubau" & vbNewLine & "Halle", "Ulm", "Team")))
        ' Creating a project also creates its pdf subfolder.
        Assert.True(Directory.Exists(Path.Combine(baseFolder, "Halle", "pdf")))
        ' The line break in the description is stored as the two characters \n, so the value stays
        ' on one INI line.
        Assert.Equal({"[Info]", "Description=Neubau\nHalle", "Place=Ulm", "Members=Team"}, File.ReadAllLines(Path.Combine(baseFolder, "Halle", "project.ini")))
        Assert.Equal("Halle", projects.activeProject)
    End Sub

    <Fact>
    Public Sub NewProjectDialogChecksTheName()
        ResetSettings()
        Dim projects As New ObdeZo.wm_Projects
        projects.projectBaseDirectory = NewFolder("Vorhanden")
        Using dialog As New ObdeZo.frm_ProjectNew(projects)
            dialog.Show()
            For Each check As String() In {({"", "Bitte Projektnamen angeben"}),
                                           ({"  Halle", "Der Projektname beginnt mit Leerzeichen"}),
                                           ({"Halle ", "Der Projektname endet mit Leerzeichen"}),
                                           ({"Vorhanden", "Ein Projekt mit dem angegebenen Namen exisitert bereits"}),
                                           ({"Hal:le", "Der Projektname enthält unerlaubte Zeichen"})}
                dialog.TBX_Name.Text = check(0)
                ' Each name must fail validation with the matching error text.
                Assert.False(dialog.ValidateChildren())
                Assert.Equal(check(1), dialog.ErrorProvider1.GetError(dialog.TBX_Name))
            Next
            ' After the last check, "Hal:le", the cursor sits on the offending character: ':' is
            ' at 0-based index 3.
            Assert.Equal(3, dialog.TBX_Name.SelectionStart)
            dialog.TBX_Name.Text = "Halle"
            Assert.True(dialog.ValidateChildren())
        End Using
    End Sub

    <Fact>
    Public Sub ProjectStructureDialogShowsFolderTreeAndStoresPattern()
        ResetSettings()
        ' Here "2026" is a fixed folder name, not the current year.
        Dim baseFolder As String = NewFolder(Path.Combine("2026", "A1", "statik"), Path.Combine("2026", "B2"))
        Dim projects As New ObdeZo.wm_Projects
        projects.projectBaseDirectory = baseFolder
        Using dialog As New ObdeZo.frm_ProjectStructure
            dialog.Show()
            Dim rootNode As TreeNode = dialog.ExpTree1.Nodes(0)
            Assert.Equal(baseFolder, rootNode.Text)
            ' The root shows the base path itself. Its first child is 2026, which holds A1 and B2.
            Assert.Equal({"A1", "B2"}, texts(rootNode.Nodes(0).Nodes))

            dialog.ExpTree1.SelectedNode = rootNode.Nodes(0).Nodes(0)
            ' The menu item turns the selected node's path, relative to the base folder, into the
            ' pattern.
            dialog.ToolStripMenuItem1.PerformClick()
            Assert.Equal(Path.Combine("2026", "A1"), dialog.tbxPattern.Text)

            ' The buttons replace the segment at the cursor, also the last or only one.
            dialog.tbxPattern.Text = "2026\A1"
            ' Position 6 falls inside "A1", since "2026\" takes positions 0 to 4, so btnP replaces
            ' that segment with {p}.
            dialog.tbxPattern.SelectionStart = 6
            dialog.btnP.PerformClick()
            Assert.Equal("2026\{p}", dialog.tbxPattern.Text)
            ' The only segment is replaced too.
            dialog.tbxPattern.Text = "x"
            dialog.btnY.PerformClick()
            Assert.Equal("{y}", dialog.tbxPattern.Text)

            dialog.tbxPattern.Text = Path.Combine("2026", "{p}")
            dialog.tbxPattern.Focus()
            ' Moving focus off the pattern box refreshes the project list, with the pattern
            ' matching 2026\A1 and 2026\B2.
            dialog.btnOK.Focus()
            Assert.Equal({"A1", "B2"}, texts(dialog.TreeViewProjectList.Nodes))

            dialog.btnOK.PerformClick()
        End Using
        Assert.Equal(Path.Combine("2026", "{p}"), New ObdeZo.wm_Projects().projectSearchPattern)
        ' Reload rereads the saved settings, so the check proves the entry was saved. PathSettings
        ' holds the base folder and the pattern joined by "**".
        ObdeZo.My.MySettings.Default.Reload()
        Assert.Contains(baseFolder & "**" & Path.Combine("2026", "{p}"), ObdeZo.My.MySettings.Default.PathSettings)
    End Sub

    <Fact>
    Public Sub LoadDialogListsWmdatFilesWithHeaderColumns()
        Dim folder As String = NewFolder()
        ' Header values carry a "(type)" prefix that the dialog converts for its columns.
        WriteFile(folder, "Statik.wmdat", "[Header]", "Date=(date)45000", "Editor=(string)Maier", "Workbook=(string)Mappe", "Worksheet=(string)Blatt", "Comment1=(string)Erste", "Comment2=(string)Zweite")
        ' Only .wmdat files are listed.
        WriteFile(folder, "Notiz.txt", "keine Daten")
        Using dialog As New ObdeZo.frm_projectLoadSave With {.projectFolder = folder, .modeSaving = False}
            dialog.Show()
            Dim item As ListViewItem = dialog.ListView1.Items.Cast(Of ListViewItem).Single
            ' The columns are: the name without extension, the short date, the editor,
            ' "Workbook!Worksheet", and the two comments.
            Assert.Equal({"Statik", Date.FromOADate(45000).ToString("d"), "Maier", "Mappe!Blatt", "Erste", "Zweite"}, texts(item.SubItems))
            item.Selected = True
            ' Selecting an item sets fileName to its full path.
            Assert.Equal(Path.Combine(folder, "Statik.wmdat"), dialog.fileName)
            dialog.btnLoad.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub SaveDialogSuggestsFreeNameAndReturnsEntries()
        Dim folder As String = NewFolder()
        WriteFile(folder, "Statik.wmdat", "[Header]")
        Using dialog As New ObdeZo.frm_projectLoadSave With {.projectFolder = folder, .fileNameWithoutExtension = "statik", .modeSaving = True}
            dialog.Show()
            ' "Statik.wmdat" counts as taken even though its case differs from the suggested
            ' "statik", so "_1" is appended.
            Assert.Equal("statik_1", dialog.tbxFileName.Text)
            dialog.tbxComment1.Text = "Erste"
            dialog.btnSave.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal(Path.Combine(folder, "statik_1.wmdat"), dialog.fileName)
            ' The editor is filled with the current Windows user name.
            Assert.Equal(Environment.UserName, dialog.editor)
            Assert.Equal("Erste", dialog.comment1)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteFromListRemovesTheSelectedItemsFile()
        Dim folder As String = NewFolder()
        WriteFile(folder, "Alt.wmdat", "[Header]")
        WriteFile(folder, "Neu.wmdat", "[Header]")
        Using dialog As New ObdeZo.frm_projectLoadSave With {.projectFolder = folder, .modeSaving = True}
            dialog.Show()
            ' The selected item is "Alt", while the name box says "Neu". Deletion follows the
            ' selection, after the confirmation box is answered OK.
            dialog.ListView1.Items("Alt").Selected = True
            dialog.tbxFileName.Text = "Neu"
            answerMessageBox(DialogResult.OK)
            dialog.ToolStripMenuItem1.PerformClick()
            Assert.False(File.Exists(Path.Combine(folder, "Alt.wmdat")))
            Assert.True(File.Exists(Path.Combine(folder, "Neu.wmdat")))
            Assert.Equal({"Neu"}, texts(dialog.ListView1.Items))
        End Using
    End Sub

    <Fact>
    Public Sub SaveDialogRejectsBadFileNames()
        Using dialog As New ObdeZo.frm_projectLoadSave With {.projectFolder = NewFolder(), .modeSaving = True}
            dialog.Show()
            For Each check As String() In {({" Statik", "Dateiname beginnt mit einem Leerzeichen"}),
                                           ({"Statik ", "Dateiname endet mit einem Leerzeichen"}),
                                           ({"Sta|tik", "Dateiname Enthält ungültige Zeichen"})}
                dialog.tbxFileName.Text = check(0)
                dialog.btnSave.PerformClick()
                ' A rejected name leaves DialogResult at None, so the dialog stays open.
                Assert.Equal(DialogResult.None, dialog.DialogResult)
                Assert.Equal(check(1), dialog.ErrorProvider1.GetError(dialog.tbxFileName))
            Next
            ' After "Sta|tik", the cursor marks '|' at index 3.
            Assert.Equal(3, dialog.tbxFileName.SelectionStart)
        End Using
    End Sub

    <Fact>
    Public Sub ReadsTypedHeaderValues()
        Dim fileName As String = WriteFile(NewFolder(), "d.wmdat", "[Header]", "Name=(string)Statik", "Fertig=(boolean)1", "Offen=(boolean)true",
                                           "Date=(date)45000.5", "Wert=(double)2.5", "Anzahl=(long)7", "Frei=ohne Typ", "[Cells]", "A1=1")
        Dim header As Collection = CreateObject("ObdeZo.wm_Projects").wm_prjGetFileHeader(fileName)
        ' Only the seven [Header] entries are read. The [Cells] line that follows is not included.
        Assert.Equal(7, header.Count)
        Assert.Equal("Statik", header("Name"))
        Assert.Equal(True, header("Fertig"))
        Assert.Equal(False, header("Offen"))
        Assert.Equal(Date.FromOADate(45000.5), header("Date"))
        Assert.Equal(2.5, header("Wert"))
        Assert.Equal(7.0, header("Anzahl"))
        ' A value without a type prefix is kept as text.
        Assert.Equal("ohne Typ", header("Frei"))
    End Sub

End Class
