Imports System.Runtime.InteropServices
Imports System.IO

<Guid("0BA895FA-3220-40CF-A7FB-438CB2EA759B"), _
   ClassInterface(ClassInterfaceType.AutoDual), _
   ProgId("ObdeZo.c_WMPackage")> _
Public Class c_WMPackage

    ''' <summary>
    ''' A package with id 12 is placed at "[pkg:12]" in the main menu. "[pkg:]" with no id collects
    ''' all menus that found no own placeholder.
    ''' </summary>
    Const MENU_PACKAGEPLACEHOLDER_PREFIX As String = "["
    Const MENU_PACKAGEPLACEHOLDER As String = "pkg:"
    Const MENU_PACKAGEPLACEHOLDER_SUFFIX As String = "]"

    ''' <summary>
    ''' Row 0 holds the AppId, row 1 the package name and row 2 the .pkg file path. Columns are
    ''' sorted by ascending AppId.
    ''' </summary>
    Dim p_store(,) As Object
    Dim p_directory As String
    Dim p_directories As Dictionary(Of String, String)
    Dim p_packagesRead As Boolean

    ReadOnly Property directory As String
        Get
            directory = p_directory
        End Get
    End Property

    Property directories As Dictionary(Of String, String)
        Set(value As Dictionary(Of String, String))
            p_directories = value

            ' The "Bemessung Holzbau EN" folder is preferred as directory; otherwise the first
            ' entry is used. An empty dictionary makes First throw.
            If p_directories.ContainsKey("Bemessung Holzbau EN") Then
                p_directory = p_directories("Bemessung Holzbau EN")
            Else
                p_directory = p_directories.First.Value
            End If
        End Set
        Get
            directories = p_directories
        End Get
    End Property

    Public Function packageVersionString(PackageId As Integer) As String
        On Error Resume Next
        Dim i As Integer
        Call readPackages
        packageVersionString = "??"
        ' If an error occurs or the id is not found, "??" is returned.
        For i = LBound(p_store, 2) To UBound(p_store, 2)
            If p_store(0, i) = PackageId Then
                packageVersionString = readPackageEntry(p_store(2, i), "Package", "Version")
                Exit For
            End If
        Next i
        On Error GoTo 0
    End Function


    ''' <summary>
    ''' reads file and returns as one string
    ''' </summary>
    ''' <param name="fileName">filename of file to read</param>
    ''' <returns>content of file including linefeeds. in case of an error an empty string</returns>
    Private Function fileToStr(fileName As String) As String
        Try
            Using reader As StreamReader = New StreamReader(fileName, System.Text.Encoding.Default)
                fileToStr = reader.ReadToEnd().ToString()
            End Using
        Catch ex As Exception
            'do nothing on error
            fileToStr = String.Empty
        End Try
    End Function

    ''' <summary>
    ''' reads all main.menu-files and concats them if they are given in the main.pkg-file
    ''' </summary>
    Function menustring() As String
        Dim out As String = String.Empty
        Call readPackages() ' read if not already read
        Try
            Dim i As Integer = 0
            Dim menuFileName As Object
            ' ''add main package
            menuFileName = readPackageEntry(p_store(2, i), "Files", "Menu")
            If Not (IsError(menuFileName)) Then
                out = fileToStr(Path.Combine(Path.GetDirectoryName(p_store(2, i)), menuFileName)) ' add mainmenu 
            End If

            ' ''check if sec packages are active and add them to the end
            Dim packageMenu As String = ""
            Dim placeHolder As String = ""
            Dim notPlaced As String = ""
            For i = LBound(p_store, 2) + 1 To UBound(p_store, 2)
                menuFileName = readPackageEntry(p_store(2, i), "Files", "Menu")
                If Not (IsError(menuFileName)) Then
                    placeHolder = MENU_PACKAGEPLACEHOLDER_PREFIX & MENU_PACKAGEPLACEHOLDER & p_store(0, i) & MENU_PACKAGEPLACEHOLDER_SUFFIX
                    packageMenu = fileToStr(Path.Combine(Path.GetDirectoryName(p_store(2, i)), menuFileName)) ' add submenu if available 
                    If (InStr(1, out, placeHolder) > 0) Then
                        ' Replace substitutes every occurrence of the placeholder, so a menu can
                        ' appear more than once.
                        out = Replace(out, placeHolder, packageMenu)
                    Else
                        ' Menus without a placeholder are collected in ascending AppId order.
                        notPlaced = notPlaced & packageMenu ' add to end
                    End If
                End If
            Next
            ' If the merged text has no "[pkg:]", the collected menus are left out of the result.
            out = Replace(out, MENU_PACKAGEPLACEHOLDER_PREFIX & MENU_PACKAGEPLACEHOLDER & MENU_PACKAGEPLACEHOLDER_SUFFIX, notPlaced) 'place all not already placed packages at placeholder without id
        Catch ex As Exception

        End Try
        ' After an exception, the text merged so far is returned.
        Return out
    End Function

    ''' <summary>
    ''' concatenates all menu-files based on informations given in main.pkg
    ''' </summary>
    ''' <param name="destFileName">full filename of target file</param>
    ''' <returns>true on success, else false. Without Exception</returns>
    ''' <remarks>any Exception will be intercepted</remarks>
    Function menufile(destFileName As String) As Boolean
        Try
            Dim s As String = menustring()

            ' An existing file is overwritten, and the header line comes before the menu text.
            Using writer As StreamWriter = New StreamWriter(destFileName) 'default buffer size
                writer.WriteLine("' menu compiled from packages")
                writer.Write(s)
                writer.Close()
            End Using
            Return True
        Catch ex As Exception
            'do nothing
            Return False
        End Try
    End Function

    Function readPackages()
        Dim dirName As String
        Dim filename As String
        Dim n As Integer
        Dim i As Integer
        Dim pkgname As Object, appid As Object
        Dim packageFiles As New Dictionary(Of Int16, String)
        ' Packages are read once per instance; later calls return the cached table.
        If (p_packagesRead) Then Return p_store

        Try
            ' first loop to count the existing packages which are unique according to appid
            For Each dirName In directories.Values
                filename = Dir(dirName & "\*.pkg")
                If filename <> "" Then
                    For Each filename In System.IO.Directory.GetFiles(dirName, "*.pkg")
                        appid = readPackageEntry(filename, "Package", "AppId")
                        ' The first .pkg found for an AppId wins. Later files with the same AppId
                        ' in other folders are ignored.
                        If Not packageFiles.ContainsKey(appid) Then
                            packageFiles.Add(appid, filename)
                            n = n + 1
                        End If
                    Next
                End If
            Next

            ' second loop to sort
            ReDim p_store(2, n - 1)
            Dim keys As List(Of Int16) = packageFiles.Keys.ToList()
            ' Sorting puts the lowest AppId in column 0, which menustring treats as the main
            ' package.
            keys.Sort()
            i = 0
            For Each key As Int16 In keys
                pkgname = readPackageEntry(packageFiles(key), "Package", "Name")
                p_store(0, i) = key
                p_store(1, i) = pkgname
                p_store(2, i) = packageFiles(key)
                i += 1
            Next
            ' The flag is set only after a full read. After a failure the next call reads again
            ' and may show the message again.
            p_packagesRead = True
            Return p_store
        Catch ex As Exception
            MsgBox("Die Paketdaten von AlveNo konnten nicht gefunden werden. Bitte installieren Sie das Programm erneut", vbCritical + vbOKOnly, "Installation fehlerhaft")
        End Try

    End Function

    ''' <summary>
    ''' gets a parameter from a package. the informations are read from the package's main.pkg
    ''' </summary>
    ''' <param name="pkgFilename">full filename of package</param>
    ''' <param name="section">[section] in pkg-file</param>
    ''' <param name="value">value=..in line []</param>
    Private Function readPackageEntry(pkgFilename As String, section As String, value As String)
        Dim Ini As New c_wmINI
        With Ini
            .iniFileName = pkgFilename
            readPackageEntry = .getINI(section, value, "", False, False)
        End With

    End Function

    Sub New()
        Try
            directories = Basics.Paths.AlveNoInstallationDirectories
        Catch ex As Exception

        End Try
        Try
            ' Add throws if the key already exists or directories is Nothing. Both cases are
            ' swallowed.
            directories.Add("AddINDirectory", Basics.Paths.AlveNoAddinDirectory)
        Catch ex As Exception
        End Try

        p_packagesRead = False
    End Sub
End Class
