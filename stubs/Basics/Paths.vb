' Stand-in for the maker's Basics library, which can't be had here: only the members that ObdeZo
' calls, each doing the real work on this machine's folders.
Imports System.IO

Public Class Paths

    ''' <summary>
    ''' The folder the library is installed in: the folder of the loaded assembly.
    ''' </summary>
    Public Shared ReadOnly Property AlveNoInstallationDirectory As String
        Get
            Return Path.GetDirectoryName(GetType(Paths).Assembly.Location)
        End Get
    End Property

    ''' <summary>
    ''' Product folders of the installation, folder name to path: each subfolder of the
    ''' installation folder that holds a .pkg file.
    ''' </summary>
    Public Shared ReadOnly Property AlveNoInstallationDirectories As Dictionary(Of String, String)
        Get
            Dim folders As New Dictionary(Of String, String)
            For Each folder As String In Directory.GetDirectories(AlveNoInstallationDirectory)
                If Directory.GetFiles(folder, "*.pkg").Length > 0 Then folders.Add(Path.GetFileName(folder), folder)
            Next
            Return folders
        End Get
    End Property

    ''' <summary>
    ''' The user's data folder, created when missing.
    ''' </summary>
    Public Shared ReadOnly Property AlveNoDirectory As String
        Get
            Return createPath(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AlveNo"))
        End Get
    End Property

    Public Shared ReadOnly Property AlveNoAddinDirectory As String
        Get
            Return Path.Combine(AlveNoDirectory, "AddIns")
        End Get
    End Property

    Public Shared ReadOnly Property AlveNoIniFile As String
        Get
            Return Path.Combine(AlveNoInstallationDirectory, "AlveNo.ini")
        End Get
    End Property

    Public Shared ReadOnly Property AlveNoUserIniFile As String
        Get
            Return Path.Combine(AlveNoDirectory, "AlveNo.ini")
        End Get
    End Property

    Public Shared ReadOnly Property DefaultProjectDirectory As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlveNo Projekte")
        End Get
    End Property

    ''' <summary>
    ''' Creates the folder with its parents and returns its full path.
    ''' </summary>
    Public Shared Function createPath(ByVal folder As String) As String
        Return Directory.CreateDirectory(folder).FullName
    End Function

    ''' <summary>
    ''' The UNC form of a path on a mapped network drive. This machine maps no drives, so the path
    ''' comes back as it is.
    ''' </summary>
    Public Shared Function UNCPath(ByVal folder As String) As String
        Return folder
    End Function

    ''' <summary>
    ''' Replaces the start of the path that is a known folder by that folder's display name, the
    ''' longest known folder first; other paths come back unchanged.
    ''' </summary>
    Public Shared Function replacePathByDisplayNames(ByVal folder As String) As String
        Dim knownFolders = {
            Tuple.Create(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Dokumente"),
            Tuple.Create(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "Desktop"),
            Tuple.Create(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), "Öffentliche Dokumente"),
            Tuple.Create(AlveNoDirectory, "AlveNo")}
        For Each known In knownFolders.Where(Function(k) k.Item1 <> "").OrderByDescending(Function(k) k.Item1.Length)
            If folder.StartsWith(known.Item1 & Path.DirectorySeparatorChar) Or folder = known.Item1 Then
                Return known.Item2 & folder.Substring(known.Item1.Length)
            End If
        Next
        Return folder
    End Function

    ''' <summary>
    ''' False, with the 0-based index of the first character not allowed in a file name in
    ''' position; directory separators pass only when allowDirectorySeparators is True.
    ''' </summary>
    Public Shared Function FilenameIsOK(ByVal name As String, ByVal allowDirectorySeparators As Boolean, ByRef position As Integer) As Boolean
        For position = 0 To name.Length - 1
            Dim c As Char = name(position)
            If allowDirectorySeparators And (c = "\"c Or c = "/"c) Then Continue For
            If "\/:*?""<>|".Contains(c) Or Char.IsControl(c) Then Return False
        Next
        Return True
    End Function

End Class
