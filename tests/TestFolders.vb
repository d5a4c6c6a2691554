' The forms, the clipboard and the settings files are shared by all tests, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Temporary folders and files for the tests. The user's folders lie under the HOME that the test
''' command sets to a temporary folder (see README).
''' </summary>
Module TestFolders

    Function NewFolder(ParamArray subfolders As String()) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ObdeZoTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        For Each subfolder As String In subfolders
            Directory.CreateDirectory(Path.Combine(folder, subfolder))
        Next
        Return folder
    End Function

    Function WriteFile(folder As String, name As String, ParamArray lines As String()) As String
        Dim fileName As String = Path.Combine(folder, name)
        File.WriteAllLines(fileName, lines)
        Return fileName
    End Function

    ''' <summary>
    ''' Removes the program's and the user's settings files that wm_Projects and c_wmUser read.
    ''' </summary>
    Sub ResetSettings()
        ' Only ever under the temporary HOME of the test command, never in a real user's folder.
        Assert.StartsWith(Path.GetTempPath(), Basics.Paths.AlveNoDirectory)
        Directory.Delete(Basics.Paths.AlveNoDirectory, True)
        File.Delete(Basics.Paths.AlveNoIniFile)
    End Sub

End Module
