' Keeps the active project name, the project base directory and a folder search pattern in the
' application and user INI files through c_wmINI. It finds project folders on disk, builds a
' project's path, creates new project folders, opens the project dialogs and reads typed header
' values from data files. getProjectList and projectDirectory both read projectBaseDirectory and
' projectSearchPattern and expand the same {y} and {p} placeholders, so the two must change
' together. createProject builds its target through projectDirectory and then makes the new
' project active. The constructor calls reset, which has to run before any INI-backed property is
' read.
Imports Basics
Imports System.IO
<System.Runtime.InteropServices.ProgIdAttribute("ObdeZo.wm_Projects"), _
System.Runtime.InteropServices.GuidAttribute("F2C5CC90-3181-436E-A1A4-E1E40519E5B5"), _
System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)> _
Public Class wm_Projects
    ' user and project information
    '
    Private p_activeProject As String
    ''' <summary>
    ''' Cached search pattern; while it is Nothing the getter reads the INI on every call.
    ''' </summary>
    Private p_searchPattern As String
    ''' <summary>
    ''' This field and the next two are the cache key for getProjectList: the expanded pattern, the
    ''' base directory and the subfolder count from the last scan that found at least one project.
    ''' </summary>
    Private p_storedSearchPattern As String
    Private p_storedBaseDir As String
    Private p_storedDirEntries As Integer


    ' ini-files
    '
    Private p_storedProjectList As New List(Of String)
    Private Const INIFILE_SECTION_PROJECT As String = "Project"
    Private Const INIFILE_KEY_PROJECT As String = "ActiveProject"
    Private Const INIFILE_KEY_SEARCHPATTERN As String = "SearchPattern"
    Private Const INIFILE_KEY_PROJECTDIRECTORY As String = "Directory"
    ''' <summary>
    ''' Project name used when the INI holds no active project or when an index outside the project
    ''' list is set.
    ''' </summary>
    Private Const INIFILE_PROJECT_STANDARD As String = "Standard"
    Private Const INIFILE_DEFAULT_SEARCHPATTERN As String = ""

    ' constants working with projects
    '
    Public Const WMP_PRJ_PDFDIRECTORY As String = "pdf"

    ' constants working with basic project info
    '
    Public Const WMP_PRJINIFILENAME As String = "project.ini"
    ''' <summary>
    ''' This section and the three keys below are what createProject writes into a new project's
    ''' project.ini.
    ''' </summary>
    Public Const WMP_PRJINI_SECTION_INFO As String = "Info"
    Public Const WMP_PRJINI_ITEM_DESC As String = "Description"
    Public Const WMP_PRJINI_ITEM_PLACE As String = "Place"
    Public Const WMP_PRJINI_ITEM_MEMBERS As String = "Members"

    ' constants working with specific wmdat-files
    '
    ' format versions
    Private Const WMPRJ_WMDAT_STRING As String = "(string)"
    ''' <summary>
    ''' A header value that starts with one of these type prefixes is stripped of it and converted
    ''' by wm_prjGetFileHeader; values without a prefix stay as text.
    ''' </summary>
    Private Const WMPRJ_WMDAT_BOOLEAN As String = "(boolean)"
    Private Const WMPRJ_WMDAT_DATE As String = "(date)"
    Private Const WMPRJ_WMDAT_DOUBLE As String = "(double)"
    Private Const WMPRJ_WMDAT_LONG As String = "(long)"

    ' section delimiter
    Private Const WMPRJ_WMDAT_SECTION_OPEN As String = "["
    Private Const WMPRJ_WMDAT_SECTION_CLOSE As String = "]"
    Private Const WMPRJ_WMDAT_DATA_PROPERTYDELIMITER As String = "."
    Private Const WMPRJ_WMDAT_DATA_DELIMITER As String = "="

    ' data-delimiters
    Private Const WMPRJ_WMDAT_DATA_TRUE As String = "1"
    ''' <summary>
    ''' Only a boolean value exactly equal to the true marker becomes True; this marker and any
    ''' other text give False.
    ''' </summary>
    Private Const WMPRJ_WMDAT_DATA_FALSE As String = "0"

    ' Header section
    Private Const WMPRJ_WMDAT_HEADER As String = "Header"
    Private Const WMPRJ_WMDAT_HEADER_PVERSION As String = "WMProjectVersion"
    Private Const WMPRJ_WMDAT_HEADER_WORKBOOK As String = "Workbook"
    Private Const WMPRJ_WMDAT_HEADER_PATH As String = "Path"
    Private Const WMPRJ_WMDAT_HEADER_WORKSHEET As String = "Worksheet"
    Private Const WMPRJ_WMDAT_HEADER_WSVERSION As String = "WSVersion"
    Private Const WMPRJ_WMDAT_HEADER_DATE As String = "Date"

    ' Cells section [NO VALUES YET]
    Private Const WMPRJ_WMDAT_CELLS As String = "Cells"
    Private Const WMPRJ_WMDAT_CELLS_VALIDATIONINDEX As String = "wm_getValIndex"
    Private Const WMPRJ_WMDAT_CELLS_FORMATS As String = "Formats"
    Private Const WMPRJ_WMDAT_CELLS_EXTERNAL As String = "External"

    ' MSForms section [NO VALUES YET]
    Private Const WMPRJ_WMDAT_MSFORMS As String = "MSForms"
    Private Const WMPRJ_WMDAT_DROPDOWNS As String = "MSForms.Dropdowns"
    Private Const WMPRJ_WMDAT_CHECKBOXES As String = "MSForms.CheckBoxes"
    Private Const WMPRJ_WMDAT_OPTIONBUTTONS As String = "MSForms.OptionButtons"
    Private Const WMPRJ_WMDAT_MSFORMS_LISTINDEX As String = "ListIndex"
    Private Const WMPRJ_WMDAT_MSFORMS_VALUE As String = "Value"

    ' Contols section
    Private Const WMPRJ_WMDAT_CONTROLS As String = "Controls"
    Private Const WMPRJ_WMDAT_CONTROLS_LISTINDEX As String = "ListIndex"
    Private Const WMPRJ_WMDAT_CONTROLS_VALUE As String = "Value"
    Private Const WMPRJ_WMDAT_POSTITS As String = "PostIts"
    Private Const WMPRJ_WMDAT_CONTROLCHAR As String = "\"
    Private Const WMPRJ_WMDAT_CR As String = "\r"
    ''' <summary>
    ''' createProject stores each CR-LF pair as this two-character text, so that multi-line input
    ''' stays on one INI line.
    ''' </summary>
    Private Const WMPRJ_WMDAT_LF As String = "\n"

    ' file END
    Private Const WMPRJ_WMDAT_END As String = "End"



    ' external constants
    '
    Public Const wmp_WMDAT_EDITOR As String = "Editor"
    ''' <summary>
    ''' Keys under which showProjectSave hands back the editor and the two comment fields.
    ''' </summary>
    Public Const wmp_WMDAT_COMMENT1 As String = "Comment1"
    Public Const wmp_WMDAT_COMMENT2 As String = "Comment2"


    '------------------------------------------------------------------------
    ' represent INI-contents for Projects
    '------------------------------------------------------------------------
    '
    Private myINI As c_wmINI

    ' for NetGet:
    <System.Runtime.InteropServices.DllImport("mpr.dll")> _
    Private Shared Function WNetGetUniversalName( _
     ByVal lpLocalPath As String, _
     <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U4)> ByVal dwInfoLevel As Integer, _
     ByVal lpBuffer As IntPtr, _
     <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U4)> ByRef lpBufferSize As Integer) _
     As Integer
    End Function
    ''' <summary>
    ''' Receives the structure that WNetGetUniversalName writes into the buffer; getUNCPath reads
    ''' only UniversalName from it.
    ''' </summary>
    <System.Serializable(), _
    System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Public Class MyUNC
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> Public UniversalName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> Public ConnectionName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> Public RemainingPath As String
    End Class
    '
    Private Function getUNCPath(ByVal FilePath As String) As String
        Dim RetVal As String
        Dim sFilePath As String
        sFilePath = FilePath.Trim()
        ' Passed ByRef, so the API can report the size it needs when 2000 bytes are not enough.
        Dim iBufferSize As Integer = 2000
        Dim ptrBuffer As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(iBufferSize)
        ' Info level 2 asks for the remote-name structure that MyUNC mirrors.
        Dim returnCode As Integer = WNetGetUniversalName(sFilePath, 2, ptrBuffer, iBufferSize)
        ' Zero is success; any other code leaves the input path as the result.
        If returnCode = 0 Then
            Dim myObject As MyUNC
            myObject = New MyUNC
            System.Runtime.InteropServices.Marshal.PtrToStructure(ptrBuffer, myObject)
            RetVal = myObject.UniversalName
        Else
            ' Returns the caller's original, untrimmed string.
            RetVal = FilePath
        End If
        Return RetVal
    End Function

    ' storedProjectList
    '
    Private Property storedProjectList() As List(Of String)
        Get
            Return p_storedProjectList
        End Get
        Set(ByVal value As List(Of String))
            p_storedProjectList = value
        End Set
    End Property

    ''' <summary>
    ''' Points a fresh c_wmINI at the application and user INI files from Paths. It also clears both
    ''' caches, so the next reads of activeProject and projectSearchPattern go back to the INI.
    ''' </summary>
    Public Sub reset()
        Me.myINI = New c_wmINI
        With Me.myINI
            .iniFileName = Paths.AlveNoIniFile
            .userIniFileName = Paths.AlveNoUserIniFile
        End With
        Me.p_activeProject = Nothing
        Me.p_searchPattern = Nothing
    End Sub

    ''' <summary>
    ''' Getter: position of the active project in a freshly built list, or -1 when it is not in the
    ''' list. Setter: an index outside the list throws inside the Try, and "Standard" is written
    ''' instead; with the list {"A","B"}, setting 5 selects "Standard".
    ''' </summary>
    Public Property activeProjectIndex As Integer
        Get
            Return getProjectList().IndexOf(Me.activeProject)
        End Get
        Set(ByVal value As Integer)
            Try
                Me.activeProject = Me.getProjectList()(value)
            Catch ex As Exception
                Me.activeProject = INIFILE_PROJECT_STANDARD
            End Try
        End Set
    End Property

    ''' <summary>
    ''' refresh defaults to True, so plain reads always go back to the INI; only
    ''' activeProject(False) with a filled cache skips the file. An empty stored value is read as
    ''' "Standard".
    ''' </summary>
    Public Property activeProject(Optional ByVal refresh As Boolean = True) As String
        Get
            If IsNothing(Me.p_activeProject) Or refresh Then
                Me.p_activeProject = Me.myINI.getINI(INIFILE_SECTION_PROJECT, INIFILE_KEY_PROJECT, "", False, False)
                If Me.p_activeProject = "" Then Me.p_activeProject = INIFILE_PROJECT_STANDARD
            End If
            Return Me.p_activeProject
        End Get
        Set(ByVal value As String)
            ' The INI is written first, so the cache changes only after the write call returns.
            myINI.writeINI(INIFILE_SECTION_PROJECT, INIFILE_KEY_PROJECT, value)
            Me.p_activeProject = value
        End Set
    End Property

    Public ReadOnly Property defaultProjectBaseDirectory() As String
        Get
            Return Paths.DefaultProjectDirectory
        End Get
    End Property

    ''' <summary>
    ''' The getter falls back to Paths.DefaultProjectDirectory and calls Paths.createPath on the
    ''' result before returning it. The setter stores the string that createPath returns, not the
    ''' raw input.
    ''' </summary>
    Public Property projectBaseDirectory() As String
        Get
            Dim myDirectory As String = Me.myINI.getINI(INIFILE_SECTION_PROJECT, INIFILE_KEY_PROJECTDIRECTORY, Paths.DefaultProjectDirectory, False, False)
            Paths.createPath(myDirectory)
            Return myDirectory
        End Get
        Set(ByVal value As String)
            Dim myDirectory As String
            myDirectory = Paths.createPath(value)
            myINI.writeINI(INIFILE_SECTION_PROJECT, INIFILE_KEY_PROJECTDIRECTORY, myDirectory)
        End Set
    End Property

    Public Property projectSearchPattern() As String
        Get
            ' Read from the INI without being cached, so the value is read again on every call
            ' until the setter runs.
            If IsNothing(p_searchPattern) Then
                Return Me.myINI.getINI(INIFILE_SECTION_PROJECT, INIFILE_KEY_SEARCHPATTERN, "", False, False)
            Else
                Return p_searchPattern
            End If
        End Get
        Set(ByVal value As String)
            myINI.writeINI(INIFILE_SECTION_PROJECT, INIFILE_KEY_SEARCHPATTERN, value)
            Me.p_searchPattern = value
        End Set
    End Property

    Public Function getProjectArray(Optional ByVal baseDir As String = Nothing, _
    Optional ByVal searchPattern As String = Nothing) As String()

        Return Me.getProjectList(baseDir, searchPattern).ToArray

    End Function

    ''' <summary>
    ''' Lists project folder names under the base directory according to the search pattern, and
    ''' caches the result. Example with the pattern "A\{p}\docs": {p} is at position 3, so the scan
    ''' root is baseDir\A, shortPattern is "docs", and only subfolders that contain a "docs" folder
    ''' are counted. Returns a single "-" when nothing is found.
    ''' </summary>
    Public Function getProjectList(Optional ByVal baseDir As String = Nothing, _
    Optional ByVal searchPattern As String = Nothing) As List(Of String)

        Dim projectCount As Integer
        Dim separatorPosition As Integer
        Dim baseDirectory As String
        Dim shortPattern As String
        Dim projectPlaceholderPosition As Integer
        Dim myList As List(Of String)
        Dim allDirs() As String

        myList = New List(Of String)

        ' Only Nothing selects the stored settings; an explicit empty string is used as given.
        If IsNothing(baseDir) Then
            baseDir = Me.projectBaseDirectory
        End If

        If IsNothing(searchPattern) Then
            searchPattern = Me.projectSearchPattern
        End If

        projectCount = 0
        ' With "archive\{y}\{p}" the text before {p} gets the current year, and the expanded text
        ' is also what the cache compares.
        searchPattern = Replace(searchPattern, "{y}", Now.Year)
        ' InStr is 1-based and returns 0 when {p} is absent; then every subfolder of baseDir
        ' counts as a project.
        projectPlaceholderPosition = InStr(1, searchPattern, "{p}")
        If projectPlaceholderPosition = 0 Then
            baseDirectory = baseDir
            shortPattern = ""
        Else
            ' At position 1 or 2 there is no folder text before {p}, so the scan starts at baseDir
            ' itself.
            If projectPlaceholderPosition <= 2 Then
                baseDirectory = baseDir
            Else
                ' Left takes position-2 characters so that the separator before {p} is dropped:
                ' "A\{p}" gives "A".
                baseDirectory = IO.Path.Combine(baseDir, Strings.Left(searchPattern, projectPlaceholderPosition - 2))
            End If
            ' Skips "{p}" and the separator after it; when {p} ends the pattern the result is ""
            ' and every subfolder counts.
            shortPattern = Strings.Mid(searchPattern, projectPlaceholderPosition + 1 + Len("{p}"))
        End If

        ' An unreachable root is first retried as a UNC path from Paths.UNCPath. If that also
        ' fails, the user is told and the base directory and pattern are reset to their defaults
        ' in the INI.
        If Not IO.Directory.Exists(baseDirectory) Then
            Dim uncPath As String
            Try
                uncPath = Paths.UNCPath(baseDirectory)
            Catch ex As Exception
                uncPath = baseDirectory
            End Try
            If IO.Directory.Exists(uncPath) Then
                baseDirectory = uncPath
            Else
                MsgBox(String.Format("Der Projektpfad wird von '{0}'" & vbNewLine & _
                                     "auf den Standard '{1}' zurückgesetzt", uncPath, defaultProjectBaseDirectory), MsgBoxStyle.Information, _
                       "Der Zugriff auf den Projektpfad ist nicht möglich")
                Me.projectBaseDirectory = defaultProjectBaseDirectory
                Me.projectSearchPattern = ""
                baseDir = Me.projectBaseDirectory
                searchPattern = Me.projectSearchPattern
                baseDirectory = baseDir
                shortPattern = ""
            End If

        End If

        ' Any exception from the scan, such as a denied folder, is swallowed; the list then holds
        ' whatever was added before it.
        Try
            ' suche alle Dir-Einträge
            allDirs = IO.Directory.GetDirectories(baseDirectory)
            ' --> 1300ms

            ' erste Klärung, ob untersucht werden muss
            '
            If searchPattern = p_storedSearchPattern And baseDir = p_storedBaseDir Then
                ' The stored count is the number of subfolders, so a folder added or removed
                ' rescans.
                If allDirs.GetLength(0) = p_storedDirEntries Then
                    ' verstrichene Zeit: 1286ms --> ALLERDINGS OHNE Dir-Einträge ZU ZÄHLEN ...
                    ' ==> M.E. akzeptabel ...
                    Return storedProjectList
                End If
            End If

            ' ... und dann nach Muster untersuchen

            If shortPattern = "" Then
                ' GetFileName of a directory path gives its last segment, which is the project
                ' name.
                For Each d As String In allDirs
                    myList.Add(IO.Path.GetFileName(d))
                Next
                ' verstrichene Zeit: 1300ms

                projectCount = allDirs.Count
            Else

                ' A subfolder counts only if shortPattern exists under it as a directory; the name
                ' is the text after the last separator.
                For Each d As String In allDirs
                    If IO.Directory.Exists(System.IO.Path.Combine(d, shortPattern)) Then
                        separatorPosition = InStrRev(d, IO.Path.DirectorySeparatorChar)
                        myList.Add(Mid(d, separatorPosition + 1))
                        projectCount += 1
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        ' With no projects the cache keeps its earlier contents; this also covers a failed
        ' GetDirectories, where allDirs stays Nothing and is never read below.
        If projectCount = 0 Then
            myList.Add("-")
        Else
            ' The cache holds the sorted list, so a cache hit returns the same order.
            myList.Sort()
            ' stored parameters
            p_storedBaseDir = baseDir
            p_storedSearchPattern = searchPattern
            p_storedDirEntries = allDirs.GetLength(0)
            storedProjectList = myList
        End If
        Return myList
    End Function

    ''' <summary>
    ''' Builds the folder of a named project, or of the active project when no name is given. {y}
    ''' becomes the year and {p} the name; without {p} the name is appended straight to the pattern
    ''' text. With "A\{p}\docs" and the name "X" the result is base\A\X\docs, which includes the
    ''' part after {p}, unlike the names from getProjectList.
    ''' </summary>
    Public ReadOnly Property projectDirectory(Optional ByVal projectName As String = Nothing) As String
        Get
            Dim myPattern As String

            If IsNothing(projectName) Then
                projectName = Me.activeProject
            End If

            If IsNothing(projectName) Then
                projectName = Me.activeProject
                Return projectBaseDirectory
            Else
                myPattern = Me.projectSearchPattern
                myPattern = Replace(myPattern, "{y}", Now.Year)
                If InStr(myPattern, "{p}") > 0 Then
                    myPattern = Replace(myPattern, "{p}", projectName)
                Else
                    myPattern = myPattern & "{p}"
                    myPattern = Replace(myPattern, "{p}", projectName)
                End If
                Return IO.Path.Combine(Me.projectBaseDirectory, myPattern)
            End If
        End Get
    End Property


    ''' <summary>
    ''' myINI is built here and then replaced by reset.
    ''' </summary>
    Public Sub New()
        Me.myINI = New c_wmINI
        reset()
    End Sub

    ''' <summary>
    ''' Creates the project folder from projectDirectory plus a pdf subfolder, writes the Info
    ''' values to project.ini and makes the project active in the INI. CreateDirectory does not fail
    ''' on folders that already exist; other I/O errors pass to the caller, because the True result
    ''' is returned only after every step.
    ''' </summary>
    Public Function createProject(ByVal projectName As String, _
                           Optional ByVal description As String = "", _
                           Optional ByVal place As String = "", _
                           Optional ByVal members As String = "") As Boolean
        ' create new project in specifcally
        Dim newDirname As String
        Dim myProjectIni As c_wmINI
        newDirname = Me.projectDirectory(projectName)
        System.IO.Directory.CreateDirectory(newDirname)
        System.IO.Directory.CreateDirectory(IO.Path.Combine(newDirname, WMP_PRJ_PDFDIRECTORY))

        myProjectIni = New c_wmINI
        myProjectIni.iniFileName = IO.Path.Combine(newDirname, WMP_PRJINIFILENAME)
        ' Only CR-LF pairs are replaced; a lone CR or LF is written unchanged.
        myProjectIni.writeINI(WMP_PRJINI_SECTION_INFO, WMP_PRJINI_ITEM_DESC, Replace(description, vbNewLine, WMPRJ_WMDAT_LF))
        myProjectIni.writeINI(WMP_PRJINI_SECTION_INFO, WMP_PRJINI_ITEM_PLACE, Replace(place, vbNewLine, WMPRJ_WMDAT_LF))
        myProjectIni.writeINI(WMP_PRJINI_SECTION_INFO, WMP_PRJINI_ITEM_MEMBERS, Replace(members, vbNewLine, WMPRJ_WMDAT_LF))

        ' select project
        Me.activeProject = projectName
        Return True
    End Function


    ''' <summary>
    ''' Shown modally; no result is returned to the caller.
    ''' </summary>
    Public Sub showProjectBasicSettings()
        Dim myForm As frm_ProjectStructure
        myForm = New frm_ProjectStructure
        myForm.ShowDialog()
    End Sub
    Public Function showProjectNewForm() As DialogResult
        Dim myForm As frm_ProjectNew
        ' The form gets this instance, so it can reach the same INI-backed settings.
        myForm = New frm_ProjectNew(Me)
        Return myForm.ShowDialog()
    End Function

    ''' <summary>
    ''' The dialog starts in the active project's folder. returnFilename is set only on OK, so the
    ''' caller's value stays unchanged on cancel.
    ''' </summary>
    Public Function showProjectLoad(ByRef returnFilename As String) As Boolean
        ' return: true if OK, Result as fullPath
        ' load project
        Dim myForm As frm_projectLoadSave

        myForm = New frm_projectLoadSave
        myForm.projectFolder = Me.projectDirectory()
        myForm.modeSaving = False
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            returnFilename = myForm.fileName
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' On OK, returnItems is cleared and filled with the editor and the two comment values; the
    ''' caller must pass an existing dictionary.
    ''' </summary>
    Public Function showProjectSave(ByVal wbCaption As String, ByRef returnFileName As String, ByRef returnItems As Dictionary(Of String, String)) As Boolean
        ' return: true if OK, Result WorksheetData
        ' save project
        Dim myForm As frm_projectLoadSave

        myForm = New frm_projectLoadSave
        myForm.projectFolder = Me.projectDirectory()
        myForm.fileNameWithoutExtension = wbCaption
        myForm.modeSaving = True
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            returnFileName = myForm.fileName
            returnItems.Clear()
            returnItems.Add(wmp_WMDAT_EDITOR, myForm.editor)
            returnItems.Add(wmp_WMDAT_COMMENT1, myForm.comment1)
            returnItems.Add(wmp_WMDAT_COMMENT2, myForm.comment2)
            Return True
        Else
            Return False
        End If

    End Function

    Public Function saveToFile(ByVal fileName As String)
        Dim myResult
        If fileName = "" Then
        End If
        Return myResult
    End Function

    ''' <summary>
    ''' Passes the path straight to Paths.replacePathByDisplayNames.
    ''' </summary>
    Public Function replacePathByDisplayNames(ByVal path As String) As String
        Return Paths.replacePathByDisplayNames(path)
    End Function
    ''' <summary>
    ''' Reads every key of the Header section of the given file into a Collection keyed by the key
    ''' name; Collection key lookups ignore case.
    ''' </summary>
    Public Function wm_prjGetFileHeader(ByVal iniFileName As String)

        Dim myIni As c_wmINI
        Dim headerColl As New Collection
        Dim myValue

        myIni = New c_wmINI
        myIni.iniFileName = iniFileName

        For Each key As String In myIni.getINISectionValues(WMPRJ_WMDAT_HEADER)

            Try
                myValue = myIni.getINI(WMPRJ_WMDAT_HEADER, key, "", False, False)

                ' InStr returning 1 means the value starts with the prefix; prefixes elsewhere in
                ' the text are ignored.
                If InStr(1, myValue, WMPRJ_WMDAT_STRING) = 1 Then
                    myValue = Microsoft.VisualBasic.Mid(myValue, Len(WMPRJ_WMDAT_STRING) + 1)

                ElseIf InStr(1, myValue, WMPRJ_WMDAT_BOOLEAN) = 1 Then
                    myValue = Microsoft.VisualBasic.Mid(myValue, Len(WMPRJ_WMDAT_BOOLEAN) + 1)
                    If myValue = WMPRJ_WMDAT_DATA_TRUE Then
                        myValue = True
                    Else
                        myValue = False
                    End If

                ElseIf InStr(1, myValue, WMPRJ_WMDAT_DATE) = 1 Then
                    ' The number after the prefix is taken as an OLE Automation date; a value out
                    ' of range throws and ends up as "#".
                    myValue = Date.FromOADate(Val(Microsoft.VisualBasic.Mid(myValue, Len(WMPRJ_WMDAT_DATE) + 1)))

                ElseIf InStr(1, myValue, WMPRJ_WMDAT_DOUBLE) = 1 Then
                    ' Val reads up to the first character that is not part of a number, so
                    ' "(double)3.5x" gives 3.5, and "(long)12ab" below gives 12; both branches
                    ' return a Double.
                    myValue = Val(Microsoft.VisualBasic.Mid(myValue, Len(WMPRJ_WMDAT_DOUBLE) + 1))

                ElseIf InStr(1, myValue, WMPRJ_WMDAT_LONG) = 1 Then
                    myValue = Val(Microsoft.VisualBasic.Mid(myValue, Len(WMPRJ_WMDAT_LONG) + 1))

                End If
            Catch ex As Exception
                ' A value whose conversion fails is stored as the marker "#".
                myValue = "#"
            Finally
                ' In Finally, so every key gets an entry, whether it was converted or not.
                headerColl.Add(myValue, key)
            End Try

        Next

        Return headerColl
    End Function
End Class
