#Region "Imports"
Imports System.IO
Imports System.Runtime.InteropServices
Imports Basics

#End Region


''' <summary>
''' Holds two header lines and a licence string loaded from a random-access user file, where each
''' text record is followed by a checksum record. Whenever the file is read, the headers and licence
''' are replaced either by the file's values or by fallback values, and the outcome is kept in
''' p_status.
''' </summary>
<Guid("E692347E-2C41-4AD1-AD3A-781EC7D8AFD3"), ClassInterface(ClassInterfaceType.AutoDual),
    ProgId("ObdeZo.c_wmUser")>
Public Class c_wmUser
    Private Const WMUSER_DEFAULT_FILENAME = "user.dat"


    ''' <summary>
    ''' This licence value is what any failed read leaves behind.
    ''' </summary>
    Private Const WMUSER_EMPTYLICENCE = "-"
    Private Const DEFAULT_HEADER1 As String = "AlveNo Holz" & ChrW(183) & "Bau" & ChrW(183) & "Software                      Bemessung Holzbau"
    Private Const DEFAULT_HEADER2 = "support@vendor.example                            www.vendor.example"
    Private Const DEFAULT_HEADER1_CORRUPT As String = "AlveNo Holz" & ChrW(183) & "Bau" & ChrW(183) & "Software                      Bemessung Holzbau"
    ''' <summary>
    ''' This second header line is used whenever reading the file fails.
    ''' </summary>
    Private Const DEFAULT_HEADER2_CORRUPT As String = "support@vendor.example       - Kopfzeile besch" & ChrW(228) & "digt -        www.vendor.example"


    ''' <summary>
    ''' This licence is set at the start of each read. A successful read then replaces it with the
    ''' file's licence, and a failed read replaces it with WMUSER_EMPTYLICENCE.
    ''' </summary>
    Private Const DEFAULT_LICENCE As String = "AlveNo"
    Private Const DEFAULT_USERINI_FILENAME = "ben_user.ini"

    Private p_fileName As String
    Private p_folderName As String

    Private p_headers() As String
    Private p_licence As String
    Private p_data() As String
    ''' <summary>
    ''' This holds the result of readuserdat: -1 means the file was read and verified, 1 means the
    ''' file is missing, 2 means the first header or the licence is empty, 3 means a checksum did
    ''' not match, and 0 means any other exception.
    ''' </summary>
    Private p_status As Long

    Property filename As String
        Get
            filename = Path.Combine(p_folderName, p_fileName)
        End Get

        Set(value As String)
            p_fileName = Path.GetFileName(value)
            p_folderName = Path.GetDirectoryName(value)
            ' Assigning a path re-reads the file straight away, so headers, licence and Status all
            ' change with every assignment.
            p_status = readuserdat()
        End Set
    End Property
    ReadOnly Property filename_WithFolderNames As String
        Get
            filename_WithFolderNames = Paths.replacePathByDisplayNames(filename)
        End Get
    End Property

    Function ReplaceByKnownFolderNames(foldername) As String
        Return Paths.replacePathByDisplayNames(foldername)
    End Function


    ReadOnly Property defaultHeaders As String()
        Get
            defaultHeaders = {DEFAULT_HEADER1, DEFAULT_HEADER2}
        End Get
    End Property
    ReadOnly Property headers() As String()
        Get
            Return p_headers
        End Get
    End Property
    ReadOnly Property licence() As String
        Get
            licence = p_licence
        End Get
    End Property
    ReadOnly Property Status As Long
        Get
            Status = p_status
        End Get
    End Property
    ''' <summary>
    ''' Looks up the settings/file key in the ini file inside Paths.AlveNoDirectory. If the named
    ''' file does not exist, it falls back to default.wmuser in that same directory.
    ''' </summary>
    Private Function wm_getUserfilename()
        Dim wm_Path As String = Paths.AlveNoDirectory
        Dim wmini As New c_wmINI
        wmini.iniFileName = Path.Combine(wm_Path, DEFAULT_USERINI_FILENAME)
        wm_getUserfilename = wmini.getINI("settings", "file", "", True, False)

        If Not File.Exists(wm_getUserfilename) Then wm_getUserfilename = wm_Path & "\default.wmuser"
    End Function

    ''' <summary>
    ''' Writes header1, header2 and licence into records 1, 3 and 5, each followed in the next
    ''' record by its checksum_new value, which is the layout readuserdat expects. Any exception
    ''' makes it return False.
    ''' </summary>
    Private Function writeUserDat(ByVal header1 As String, ByVal header2 As String, ByVal licence As String) As Boolean
        Try
            Dim fileNumber As Long
            fileNumber = FreeFile()
            FileOpen(fileNumber, Me.filename, OpenMode.Random, OpenAccess.Write, OpenShare.LockWrite)
            FilePutObject(fileNumber, header1, 1)
            FilePutObject(fileNumber, checksum_new(header1), 2)
            FilePutObject(fileNumber, header2, 3)
            FilePutObject(fileNumber, checksum_new(header2), 4)
            FilePutObject(fileNumber, licence, 5)
            FilePutObject(fileNumber, checksum_new(licence), 6)
            FileClose(fileNumber)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function readuserdat() As Long
        Dim fileNumber As Integer, usefile As Boolean
        Dim headers(2) As String, crcs(2) As Single, chksum_body(2) As Single, chksum_readed(2) As Integer, chksum_calculated(2) As Integer
        Try
            readuserdat = 0
            ' The default headers and licence are set before anything can fail.
            ReDim p_headers(1)

            p_headers(0) = DEFAULT_HEADER1
            p_headers(1) = DEFAULT_HEADER2
            p_licence = DEFAULT_LICENCE

            If Not File.Exists(filename) Then
                readuserdat = 1
                Throw New FileNotFoundException
            End If
            fileNumber = FreeFile()
            usefile = False
            FileOpen(fileNumber, Me.filename, OpenMode.Random, OpenAccess.Read, OpenShare.Shared)
            usefile = True
            Dim crlf As String = String.Empty
            FileGet(fileNumber, headers(0), 1, False)
            ' Each checksum record is read twice: once as a Single for the checksum_old comparison
            ' and once as an Integer for the checksum_new comparison.
            FileGet(fileNumber, crcs(0), 2)
            FileGet(fileNumber, chksum_readed(0), 2)
            FileGet(fileNumber, headers(1), 3, False)
            FileGet(fileNumber, crcs(1), 4)
            FileGet(fileNumber, chksum_readed(1), 4)
            FileGet(fileNumber, headers(2), 5, False)
            FileGet(fileNumber, crcs(2), 6)
            FileGet(fileNumber, chksum_readed(2), 6)
            FileClose(fileNumber)
            usefile = False

            ' Only the first header and the licence must be non-empty; the second header may be
            ' blank.
            If (headers(0) = "" Or headers(2) = "") Then
                readuserdat = 2
                Throw New InvalidDataException
            End If

            Dim valid As Boolean = True, count As Integer
            ' An entry passes if its checksum_old value equals the stored Single. Otherwise it
            ' passes only if its checksum_new value equals the stored Integer. The first entry
            ' that fails both checks stops the loop.
            For count = 0 To 2
                chksum_body(count) = checksum_old(headers(count))
                If chksum_body(count) <> crcs(count) Then
                    valid = False
                    chksum_calculated(count) = checksum_new(headers(count))
                    If chksum_calculated(count) = chksum_readed(count) Then valid = True

                    If Not valid Then Exit For
                End If
            Next

            If Not valid Then
                readuserdat = 3
                Throw New InvalidDataException
            End If

            p_headers(0) = headers(0)
            p_headers(1) = headers(1)
            p_licence = headers(2)

        Catch ex As Exception
            ReDim p_headers(1)

            p_headers(0) = DEFAULT_HEADER1
            p_headers(1) = DEFAULT_HEADER2_CORRUPT
            p_licence = WMUSER_EMPTYLICENCE

            Exit Function
        End Try
        If usefile Then
            FileClose(fileNumber)
            usefile = False
        End If

        ' -1 is returned only when all three entries were verified and copied.
        readuserdat = -1
    End Function
    ''' <summary>
    ''' Builds a base-128 rolling hash of the character codes, kept modulo 1000, so the result lies
    ''' between 0 and 999. An empty string gives 0. Example: for "AB", 65 is followed by (65*128+66)
    ''' Mod 1000 = 8386 Mod 1000 = 386.
    ''' </summary>
    Private Function checksum_new(ByVal str As String) As Integer
        Try
            Dim null, k, charcode, postnull As Integer
            null = 1000
            If str <> "" Then
                postnull = Asc(Mid$(str, 1, 1)) Mod null
                For k = 2 To Len(str)
                    charcode = Asc(Mid$(str, k, 1)) Mod null
                    postnull = (postnull * 128 + charcode) Mod null
                Next k
            End If
            checksum_new = postnull
        Catch ex As Exception
            checksum_new = -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the square root of the sum of the squared character codes, that is, the length of
    ''' the code vector. Example: "AB" gives sqrt(65²+66²) = sqrt(8581), about 92.63. An empty
    ''' string gives 0, and an exception gives -1.
    ''' </summary>
    Private Function checksum_old(ByVal str As String) As Single
        Try
            Dim k As Integer, sum As Single
            For k = 1 To Len(str)
                sum = Math.Sqrt(sum ^ 2 + Asc(Mid(str, k, 1)) ^ 2)
            Next k
            checksum_old = sum
        Catch ex As Exception
            checksum_old = -1
        End Try
    End Function
    ''' <summary>
    ''' Assigning filename already triggers one read. After p_headers and p_licence are reset, the
    ''' file is read a second time and that status is stored.
    ''' </summary>
    Public Sub New()
        filename = wm_getUserfilename()

        ReDim p_headers(1)
        p_licence = WMUSER_EMPTYLICENCE

        p_status = readuserdat()

    End Sub
    ''' <summary>
    ''' Follows the same sequence as the parameterless constructor, but for a caller-supplied path.
    ''' </summary>
    Public Sub New(ByVal otherFileName As String)
        Me.filename = otherFileName

        ReDim p_headers(1)
        p_licence = WMUSER_EMPTYLICENCE

        p_status = readuserdat()
    End Sub

    Public ReadOnly Property logoPosition() As Integer()
        Get
            Return {0, 1}
        End Get
    End Property

    ReadOnly Property Folders_CommonDocuments() As String
        Get
            Folders_CommonDocuments = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
        End Get
    End Property

    ''' <summary>
    ''' The setter discards the value, so the getter always returns the current user's Documents
    ''' folder.
    ''' </summary>
    Property Folders_UserDocuments() As String
        Get
            Folders_UserDocuments = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' Returns False for every appId.
    ''' </summary>
    Public ReadOnly Property allowUserDefinedHeaders(Optional appId = Nothing) As Boolean
        Get
            Dim res As Boolean = False
            allowUserDefinedHeaders = res
        End Get
    End Property

    ''' <summary>
    ''' Copies the source file into Paths.AlveNoDirectory, overwriting any existing copy. The copy
    ''' is skipped when the paths match ignoring case. The target path is then stored under
    ''' settings/file, which is where wm_getUserfilename looks next time. Copy exceptions propagate;
    ''' otherwise the result is True.
    ''' </summary>
    Function installUserFile(sourceFileName As String) As Boolean
        Dim wm_Path As String = Paths.AlveNoDirectory
        Dim userFileName As String = System.IO.Path.GetFileName(sourceFileName)
        Dim targetFilename = Path.Combine(wm_Path, userFileName)

        If LCase(sourceFileName) <> LCase(targetFilename) Then System.IO.File.Copy(sourceFileName, targetFilename, True)
        Dim ini As New c_wmINI With {.userIniFileName = Path.Combine(wm_Path, DEFAULT_USERINI_FILENAME)}

        ini.writeINI("settings", "file", targetFilename)

        Return True

    End Function

End Class

''' <summary>
''' Reads text lines either from the given file or, if that file is missing, from the same name with
''' a .txd extension, whose lines are decoded with tcrypt as they are read.
''' </summary>
Public Class encodedStreamReader
    Implements IDisposable

    Private p_SR As StreamReader
    Private p_deCode As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        p_SR.Dispose()
    End Sub
    Public Sub New(ByVal path As String)
        If Not File.Exists(path) Then
            path = System.IO.Path.ChangeExtension(path, ".txd")
            If Not File.Exists(path) Then Throw New FileNotFoundException("File not found", path)
        End If

        ' The extension check is case-sensitive, so only a lowercase .txd path turns decoding on.
        If System.IO.Path.GetExtension(path) = ".txd" Then
            p_deCode = True
        Else
            p_deCode = False
        End If
        p_SR = New StreamReader(path)
    End Sub

    Public Function ReadLine() As String
        If p_deCode = False Then
            Return p_SR.ReadLine()
        Else
            Return tcrypt(p_SR.ReadLine())
        End If
    End Function
    Public ReadOnly Property EndOfStream() As Boolean
        Get
            Return p_SR.EndOfStream
        End Get
    End Property
    ''' <summary>
    ''' XORs every character with a key derived from the line length: 3 + (length Mod 20), which
    ''' lies between 3 and 22. Because the length does not change, applying the function twice
    ''' restores the text. Example: a 5-character line uses key 8, so "A" (65) becomes "I" (73). Any
    ''' exception returns an empty string.
    ''' </summary>
    Private Function tcrypt(ByVal myText As String) As String

        Try
            Dim charcode, tcode As Integer
            tcode = 3 + Len(myText) Mod 20
            Dim pos As Integer
            For pos = 1 To Len(myText)
                charcode = Asc(Mid(myText, pos, 1))
                charcode = charcode Xor tcode
                myText = Left(myText, pos - 1) & Chr(charcode) & Mid(myText, pos + 1)
            Next
            tcrypt = myText
        Catch
            tcrypt = ""
        End Try
    End Function
End Class
