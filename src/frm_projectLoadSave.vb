' A dialog that saves data to, or loads data from, .wmdat files in one project folder, switching
' its controls between the two modes through modeSaving. The caller sets projectFolder (and
' optionally modeSaving and fileNameWithoutExtension) before showing the form, because both the
' name proposal and the file list read that directory. On Load the mode's visibility is reapplied,
' the editor defaults to the user name, the list is filled from each file's header, and the saved
' size is restored. After OK the caller reads fileName and, in save mode, editor, comment1 and
' comment2.
Imports System.ComponentModel

Public Class frm_projectLoadSave
    ''' <summary>
    ''' Lowercase with a leading dot so it can be compared with LCase(Path.GetExtension(...)); it
    ''' also serves as the list items' image key.
    ''' </summary>
    Const DEFAULT_EXTENSION = ".wmdat"

    Private p_foldername As String
    Private p_projectName As String
    Private p_modeSaving As Boolean

    Public Property modeSaving As Boolean
        Get
            Return p_modeSaving
        End Get
        Set(value As Boolean)
            p_modeSaving = value

            ' Save mode shows the name, editor and comment inputs plus Save and hides Load; load
            ' mode does the reverse, and Cancel is left alone.
            If p_modeSaving Then
                lblSaveAs.Visible = True
                lblFileName.Visible = True
                lblEditor.Visible = True
                lblComments.Visible = True
                tbxFileName.Visible = True
                tbxEditor.Visible = True
                tbxComment1.Visible = True
                tbxComment2.Visible = True
                btnSave.Visible = True
                btnLoad.Visible = False
            Else
                lblSaveAs.Visible = False
                lblFileName.Visible = False
                lblEditor.Visible = False
                lblComments.Visible = False
                tbxFileName.Visible = False
                tbxEditor.Visible = False
                tbxComment1.Visible = False
                tbxComment2.Visible = False
                btnSave.Visible = False
                btnLoad.Visible = True
            End If

        End Set
    End Property


    Public Property projectFolder As String
        Get
            Return p_foldername
        End Get
        Set(value As String)
            ' Also resets the shown project name to the last path segment, e.g. "C:\Data\Alpha"
            ' gives "Alpha"; a trailing separator gives "".
            p_foldername = value

            ' erstmal ohne Extension, lesen kann der User, die Laufwerke aber meist nicht
            projectName = System.IO.Path.GetFileName(p_foldername)
        End Set
    End Property


    Public Property projectName As String
        Get
            Return p_projectName
        End Get
        Set(value As String)
            p_projectName = value

            ' With "Alpha" the label reads "Daten in Projekt 'Alpha'"; with an empty name only
            ' "Daten in Projekt".
            lblProject.Text = "Daten in Projekt" & String.Format(IIf(value <> "", " '{0}'", ""), value)
        End Set
    End Property

    ''' <summary>
    ''' Full path of the chosen file: the text box in save mode, the selected row in load mode; ""
    ''' only when nothing is selected in load mode.
    ''' </summary>
    Public ReadOnly Property fileName As String
        Get
            Dim aFilename As String = String.Empty

            If modeSaving Then
                aFilename = tbxFileName.Text
            Else
                If ListView1.SelectedItems.Count > 0 Then
                    aFilename = ListView1.SelectedItems(0).Text
                Else
                    Return ""
                End If

            End If
            ' check extension
            If LCase(IO.Path.GetExtension(aFilename)) <> DEFAULT_EXTENSION Then
                aFilename = aFilename + DEFAULT_EXTENSION
            End If

            Return IO.Path.Combine(projectFolder, aFilename)
        End Get
    End Property

    ''' <summary>
    ''' Getter returns the text box unchanged; the setter proposes a name that no existing .wmdat
    ''' file in projectFolder uses, so projectFolder must be set first.
    ''' </summary>
    Public Property fileNameWithoutExtension As String
        Get
            Return tbxFileName.Text
        End Get
        Set(value As String)
            Dim aDirInfo = New IO.DirectoryInfo(projectFolder)
            Dim aFileInfo As IO.FileInfo

            Dim aList = New List(Of String)()

            For Each aFileInfo In aDirInfo.GetFiles("*.wmdat")
                aList.Add(LCase(IO.Path.GetFileNameWithoutExtension(aFileInfo.Name)))
            Next

            ' Suffixes accumulate: with "test" and "test_1" present, "Test" becomes "Test_1", then
            ' "Test_1_2", which is free.
            If aList.Contains(LCase(value)) Then
                Dim i As Integer = 1
                Do
                    value = value & "_" & i
                    i += 1
                Loop Until Not aList.Contains(LCase(value))
            End If
            tbxFileName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Returns "" in load mode so a caller never receives stale text from the hidden box; comment1
    ''' and comment2 follow the same rule.
    ''' </summary>
    Public ReadOnly Property editor As String
        Get
            Dim aString As String
            If modeSaving Then
                aString = tbxEditor.Text
            Else
                aString = ""
            End If

            Return aString
        End Get
    End Property

    Public ReadOnly Property comment1 As String
        Get
            Dim aString As String
            If modeSaving Then
                aString = tbxComment1.Text
            Else
                aString = ""
            End If

            Return aString
        End Get
    End Property

    Public ReadOnly Property comment2 As String
        Get
            Dim aString As String
            If modeSaving Then
                aString = tbxComment2.Text
            Else
                aString = ""
            End If

            Return aString
        End Get
    End Property

    ''' <summary>
    ''' Fills the list with one row per .wmdat file, taking date, editor, workbook!worksheet and
    ''' comments from the header that wm_Projects reads. Subitem order is name, date, editor,
    ''' worksheet, comment1, comment2; the selection handler depends on indices 2, 4 and 5.
    ''' </summary>
    Private Sub RefreshFileList()
        Dim aProject = New wm_Projects()
        Dim aCol As Collection
        Dim i As Integer = 0
        Dim aDirInfo = New IO.DirectoryInfo(projectFolder)
        Dim aFileInfo As IO.FileInfo
        Dim aListItem As ListViewItem
        With ListView1
            .Columns.Add("Name")
            .Columns.Add("Datum")
            .Columns.Add("Bearbeiter")
            .Columns.Add("Worksheet")
            .Columns.Add("Comment1")
            .Columns.Add("Comment2")

            ' Only the items are cleared; the six columns above are added on every call.
            .Items.Clear()

            ' Suche nach allen existierenden Files mit Table Inhalt
            For Each aFileInfo In aDirInfo.GetFiles("*.wmdat")
                If aFileInfo.Extension <> String.Empty Then
                    aListItem = New ListViewItem
                    aListItem.Name = IO.Path.GetFileNameWithoutExtension(aFileInfo.Name)
                    aListItem.Text = IO.Path.GetFileNameWithoutExtension(aFileInfo.Name)
                    ListView1.Items.Add(aListItem)
                    i += 1
                    aCol = aProject.wm_prjGetFileHeader(aFileInfo.FullName)
                    Dim aDate As Date
                    If aCol.Contains("Date") Then
                        aDate = aCol("Date")
                    Else
                        ' A header without a date shows today's date rather than a blank.
                        aDate = Now()
                    End If
                    aListItem.SubItems.Add(aDate.ToString("d"))
                    If aCol.Contains("Editor") Then
                        aListItem.SubItems.Add(aCol("Editor"))
                    Else
                        aListItem.SubItems.Add("")
                    End If

                    If aCol.Contains("Workbook") And aCol.Contains("Worksheet") Then
                        ' Gives e.g. "Book1.xlsx!Sheet1"; if either key is missing the cell stays
                        ' empty.
                        aListItem.SubItems.Add(String.Format("{0}!{1}", aCol("Workbook"), aCol("Worksheet")))
                    Else
                        aListItem.SubItems.Add("")
                    End If

                    If aCol.Contains("Comment1") Then
                        aListItem.SubItems.Add(aCol("Comment1"))
                    Else
                        aListItem.SubItems.Add("")
                    End If

                    If aCol.Contains("Comment2") Then
                        aListItem.SubItems.Add(aCol("Comment2"))
                    Else
                        aListItem.SubItems.Add("")
                    End If


                    aListItem.ImageKey = DEFAULT_EXTENSION
                End If
            Next
            ' i counts listed files; with none, columns size to their headers so the titles stay
            ' readable.
            If i = 0 Then
                ' Table wurde für keine Datei gefunden
                For j As Integer = 0 To .Columns.Count - 1
                    .Columns(j).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
                Next
            Else
                For j As Integer = 0 To .Columns.Count - 1
                    .Columns(j).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                Next
            End If

        End With

    End Sub

    Private Sub frm_projectLoadSave_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stored on close and applied again in Load after the list is filled.
        My.Settings.frm_ProjectLS_Size = Me.Size

        e.Cancel = False
    End Sub

    Private Sub frm_projectLoadSave_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Reapplies control visibility for the mode set before the form was shown.
        modeSaving = p_modeSaving     'neu Laufzeit-Property setzen
        ' Default only; selecting a row replaces it with that file's editor.
        tbxEditor.Text = System.Environment.UserName
        RefreshFileList()

        ' Größe setzen
        Me.Size = My.Settings.frm_ProjectLS_Size
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            ' InstanceSelectedItem kopieren
            Dim i As ListViewItem = CType(sender, ListView).SelectedItems(0)
            tbxFileName.Text = i.Text
            ' Called directly so a name from the list gets its error marker at once; the cancel
            ' flag it sets is discarded here.
            tbxFileName_Validating(tbxFileName, New CancelEventArgs)
            tbxEditor.Text = i.SubItems(2).Text
            tbxComment1.Text = i.SubItems(4).Text
            tbxComment2.Text = i.SubItems(5).Text

        Catch ex As Exception
            ' Keine CoCo Daten für .Net : Div Exception nicht behandelt. 

        End Try
    End Sub

    Private Sub btnLoad_Click(sender As System.Object, e As System.EventArgs) Handles btnLoad.Click
        ' Only reachable empty in load mode with no row selected: OK on the message cancels the
        ' dialog, Cancel keeps it open for another choice.
        If fileName = "" Then
            Dim i As MsgBoxResult
            i = MsgBox("Mit Abbrechen kehren Sie zurück zur Dateiauswahl.", MsgBoxStyle.OkCancel, "Keine Datei zum Laden ausgewählt")

            If i <> MsgBoxResult.Cancel Then
                DialogResult = System.Windows.Forms.DialogResult.Cancel
            Else
                Exit Sub
            End If
        Else
            ' Assigning DialogResult closes the modal form.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' ValidateChildren runs tbxFileName_Validating, so OK is only set when the name passes its
        ' checks.
        If Me.ValidateChildren Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub tbxFileName_Validated(sender As Object, e As System.EventArgs) Handles tbxFileName.Validated
        ' Clears any marker left by a previous failed validation.
        ErrorProvider1.SetError(sender, "")
    End Sub

    ''' <summary>
    ''' Validate modeSaving/modeReading
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tbxFileName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbxFileName.Validating
        ' Checks in order leading space, trailing space, then invalid characters; each failure
        ' selects the offending character and keeps focus. An empty name passes the two space
        ' checks.
        Dim aString As String = ""
        Dim i As Integer    ' Position invalid Char
        aString = tbxFileName.Text
        If aString.StartsWith(" ") Then
            e.Cancel = True
            ErrorProvider1.SetError(sender, "Dateiname beginnt mit einem Leerzeichen")
            tbxFileName.Select(0, 1)
            tbxFileName.Focus()
            Return
        End If

        If aString.EndsWith(" ") Then
            e.Cancel = True
            ErrorProvider1.SetError(sender, "Dateiname endet mit einem Leerzeichen")
            ' For "abc " this selects index 3, the trailing space.
            tbxFileName.Select(Len(tbxFileName.Text) - 1, 1)
            tbxFileName.Focus()
            Return
        End If

        If Not Basics.Paths.FilenameIsOK(aString, False, i) Then
            e.Cancel = True
            ErrorProvider1.SetError(sender, "Dateiname Enthält ungültige Zeichen")
            ' The position handed back by FilenameIsOK becomes the selection start.
            tbxFileName.Select(i, 1)
            tbxFileName.Focus()
        Else
            ' ok
            Return
        End If
    End Sub


    ''' <summary>
    ''' Scales an icon to the system small-icon size with bicubic interpolation.
    ''' </summary>
    Private Function Icon1616(ByVal largerIcon As Icon) As Icon
        Dim smallIconSize = SystemInformation.SmallIconSize
        Dim smallerBitmap As New Bitmap(smallIconSize.Width, smallIconSize.Height)

        Using g As Graphics = Graphics.FromImage(smallerBitmap)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(largerIcon.ToBitmap(), New Rectangle(Point.Empty, smallIconSize))
        End Using

        ' The returned icon wraps the handle from GetHicon.
        Return Icon.FromHandle(smallerBitmap.GetHicon())
    End Function

    ''' <summary>
    ''' Item aus der Projekt-DAtei löschen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim i As MsgBoxResult
        ' The file of the selected list item, also in save mode where the name box may differ.
        Dim selectedFile As String = ""
        ' With no selection selectedFile stays "", so the prompt shows an empty name.
        If ListView1.SelectedItems.Count > 0 Then selectedFile = IO.Path.Combine(projectFolder, ListView1.SelectedItems(0).Text & DEFAULT_EXTENSION)
        i = MsgBox("Datei " & ControlChars.NewLine & _
                   IO.Path.GetFileName(selectedFile) & ControlChars.NewLine & _
                   "wirklich löschen?", _
                   MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Wirklich löschen ?")

        If i = MsgBoxResult.Ok Then
            Try
                ' If Delete throws, the list item stays.
                IO.File.Delete(selectedFile)
                ' Removes only the row; the folder is not read again.
                ListView1.SelectedItems(0).Remove()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' refresh nicht nötig, da Huhn-Henne-Problem
        End If
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
    End Sub

End Class
