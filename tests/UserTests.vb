''' <summary>
''' Tests how c_wmUser reacts to missing, empty and corrupt user files, how installing a user file
''' points later instances at it, how known folders are shown by name, and how encodedStreamReader
''' reads plain or encoded text. Tests that construct c_wmUser without a path first call
''' ResetSettings, so leftover settings files cannot decide the result. Tests that pass a path build
''' their own file with userFile.
''' </summary>
Public Class UserTests

    ''' <summary>
    ''' A user file in the record layout c_wmUser reads, with zero for every checksum; no entry has
    ''' that checksum, so the file never passes the check.
    ''' </summary>
    Private Function userFile(header1 As String, header2 As String, licence As String) As String
        Dim fileName As String = Path.Combine(NewFolder(), "user.dat")
        Dim fileNumber As Integer = FreeFile()
        FileOpen(fileNumber, fileName, OpenMode.Random, OpenAccess.Write)
        ' Odd records 1, 3 and 5 hold header1, header2 and the licence, and the even record after
        ' each holds its checksum, here zero.
        FilePut(fileNumber, header1, 1)
        FilePut(fileNumber, 0, 2)
        FilePut(fileNumber, header2, 3)
        FilePut(fileNumber, 0, 4)
        FilePut(fileNumber, licence, 5)
        FilePut(fileNumber, 0, 6)
        FileClose(fileNumber)
        Return fileName
    End Function

    <Fact>
    Public Sub MissingUserFileGivesStatus1WithDefaultHeadersAndNoLicence()
        ' With the settings folder and ini file gone, a c_wmUser created without a path finds no
        ' user file, which gives status 1 and the fallback values checked below.
        ResetSettings()
        Dim user As Object = CreateObject("ObdeZo.c_wmUser")
        Assert.Equal(1L, user.Status)
        Assert.Equal("-", user.licence)
        Assert.Equal(user.defaultHeaders(0), user.headers(0))
        Assert.Contains("Kopfzeile beschädigt", CStr(user.headers(1)))
        Assert.Equal({0, 1}, CType(user.logoPosition, Integer()))
        Assert.False(CBool(user.allowUserDefinedHeaders))
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), user.Folders_UserDocuments)
    End Sub

    <Fact>
    Public Sub EmptyEntriesGiveStatus2AndBadChecksumsStatus3()
        ' Empty entries give status 2, while non-empty entries whose zero checksums fail give
        ' status 3; in both cases the licence stays "-".
        Dim empty As New ObdeZo.c_wmUser(userFile("", "", ""))
        Assert.Equal(2L, empty.Status)
        Assert.Equal("-", empty.licence)
        Dim corrupt As New ObdeZo.c_wmUser(userFile("Ingenieurbüro Muster", "Ulm", "L-4711"))
        Assert.Equal(3L, corrupt.Status)
        Assert.Equal("-", corrupt.licence)
        Assert.Equal(corrupt.defaultHeaders(0), corrupt.headers(0))
    End Sub

    <Fact>
    Public Sub InstalledUserFileIsTheOneNewUserReads()
        ResetSettings()
        Assert.True(CBool(CreateObject("ObdeZo.c_wmUser").installUserFile(userFile("", "", ""))))
        Dim installed As String = Path.Combine(Basics.Paths.AlveNoDirectory, "user.dat")
        Assert.True(File.Exists(installed))
        ' The installed path is written as a "file=" line in ben_user.ini, and the next c_wmUser
        ' created without a path reads it from there.
        Assert.Contains("file=" & installed, File.ReadAllLines(Path.Combine(Basics.Paths.AlveNoDirectory, "ben_user.ini")))
        Dim user As Object = CreateObject("ObdeZo.c_wmUser")
        Assert.Equal(installed, user.filename)
        Assert.Equal(2L, user.Status)
    End Sub

    <Fact>
    Public Sub ShowsKnownFoldersByTheirName()
        Dim documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim user As New ObdeZo.c_wmUser(Path.Combine(Basics.Paths.AlveNoDirectory, "user.dat"))
        ' A path under MyDocuments is shown with the folder name "Dokumente".
        Assert.Equal(Path.Combine("Dokumente", "Projekte"), user.ReplaceByKnownFolderNames(Path.Combine(documents, "Projekte")))
        Assert.Equal(Path.Combine("AlveNo", "user.dat"), user.filename_WithFolderNames)
        ' A path outside any known folder comes back unchanged.
        Assert.Equal("/anderswo/Projekte", New ObdeZo.wm_Projects().replacePathByDisplayNames("/anderswo/Projekte"))
    End Sub

    <Fact>
    Public Sub ReadsPlainFileOrElseItsEncodedForm()
        Dim folder As String = NewFolder()
        Dim lines = Function(fileName As String)
                        Dim read As New List(Of String)
                        Using reader As New ObdeZo.encodedStreamReader(Path.Combine(folder, fileName))
                            Do Until reader.EndOfStream
                                read.Add(reader.ReadLine())
                            Loop
                        End Using
                        Return read
                    End Function
        WriteFile(folder, "klar.txt", "Zeile 1", "Zeile 2")
        Assert.Equal({"Zeile 1", "Zeile 2"}, lines("klar.txt"))
        ' "Zeile 1" with each character xor 10, 3 plus its length.
        WriteFile(folder, "kodiert.txd", "Pocfo*;")
        ' Only kodiert.txd exists, so asking for kodiert.txt makes the reader fall back to the
        ' encoded file and decode it.
        Assert.Equal({"Zeile 1"}, lines("kodiert.txt"))
        ' With neither form present, opening the reader throws.
        Assert.Throws(Of FileNotFoundException)(Function() lines("fehlt.txt"))
    End Sub

End Class
