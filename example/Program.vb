''' <summary>
''' Does the spreadsheet host's part: creates ObdeZo's classes by their ProgId with CreateObject,
''' as the host's macros do, calls them and prints what comes back. The verbs are listed in the
''' README.
''' </summary>
Module Program

    ''' <summary>
    ''' Each verb creates its ObdeZo classes through CreateObject, so every member call below is
    ''' bound at run time. A misspelt member therefore fails only when its verb runs, and the
    ''' failure is printed by the Catch at the end.
    ''' </summary>
    <STAThread>
    Sub Main(args As String())
        ' Returns Nothing for a position past the end, so verbs with optional arguments can test
        ' IsNot Nothing instead of checking args.Length. For example, with args = {"materials"},
        ' arg(1) is Nothing and the shipped database stays in use.
        Dim arg = Function(i As Integer) If(args.Length > i, args(i), Nothing)
        Try
            ' With no arguments arg(0) is Nothing, which matches no verb and falls through to the
            ' usage line.
            Select Case arg(0)
                Case "materials"
                    Dim materials As Object = CreateObject("ObdeZo.c_Materials")
                    ' Naming a file makes the object read that database, and readOK and xmlError
                    ' then report that read.
                    If arg(1) IsNot Nothing Then materials.XMLFileName = arg(1)
                    Console.WriteLine("readOK: {0}  xmlError: {1}", materials.readOK, materials.xmlError)
                    For Each material As String In materials.materialsArray
                        For Each propertyName As String In materials.materialPropertyArray(material)
                            Dim unit As String = ""
                            ' unit is filled by the call, because late binding copies ByRef
                            ' arguments back into the variable passed.
                            Dim value As Object = materials.materialProperty(material, propertyName, unit)
                            Console.WriteLine("{0}  {1} = {2} {3}", material, propertyName, value, unit)
                        Next
                    Next
                    ' A negative id gives the display name; an unknown id gives False.
                    Dim id As Integer = 1
                    ' A negative id asks for the display name, and ids are tried 1, 2, 3 … until
                    ' one gives False. Display names are shown only up to the first id that gives
                    ' False.
                    Do While Not materials.materialProperty("", -id).Equals(False)
                        Console.WriteLine("{0}: {1}", id, materials.materialProperty("", -id))
                        id += 1
                    Loop
                Case "materialdata"
                    CreateObject("ObdeZo.c_Materials").showMaterialData()
                Case "menu", "version"
                    Dim packages As Object = CreateObject("ObdeZo.c_WMPackage")
                    ' The package folders start at the third argument, because arg(1) holds the
                    ' AppId or the menu file. Two folders with the same name make ToDictionary
                    ' throw, which the Catch below prints.
                    If args.Length > 2 Then packages.directories = args.Skip(2).ToDictionary(Function(f) IO.Path.GetFileName(f), Function(f) f)
                    If arg(0) = "version" Then
                        Console.WriteLine(packages.packageVersionString(CInt(arg(1))))
                    Else
                        Console.WriteLine("directory: " & packages.directory)
                        Console.WriteLine(packages.menustring())
                        ' menufile writes the merged menu to the named file and returns False when
                        ' it can't, for example when the file's folder is missing.
                        Console.WriteLine("menufile: {0}", packages.menufile(arg(1)))
                    End If
                Case "progress"
                    Dim progress As Object = CreateObject("ObdeZo.c_progress")
                    progress.wmShow()
                    For steps As Integer = 1 To 4
                        ' steps / 4 is floating division, so the factor runs 0.25, 0.5, 0.75, 1.
                        ' Factors above 1 are rejected by the window.
                        progress.wmSetContents(steps / 4, "Berechnung", String.Format("Schritt {0} von 4", steps))
                        progress.wmRefresh()
                        ' The host's message loop would paint the window meanwhile.
                        Windows.Forms.Application.DoEvents()
                        ' Keeps each step on screen for half a second.
                        Threading.Thread.Sleep(500)
                    Next
                    ' Closes the progress window opened by wmShow.
                    progress.wmUnload()
                    Console.WriteLine("progress: 4 Schritte")
                Case "clipboard"
                    Dim clipboard As Object = CreateObject("ObdeZo.c_wmClipboard")
                    ' A missing or unknown sub-verb changes nothing, but the clipboard state is
                    ' still printed.
                    Select Case arg(1)
                        Case "text" : clipboard.setText(arg(2))
                        Case "file" : clipboard.setFileBitmap(arg(2))
                        ' An unknown resource number raises error 3001, which the Catch prints
                        ' with its number.
                        Case "res" : clipboard.setResBitmap(CInt(arg(2)))
                        Case "base64" : clipboard.setImageFromBase64(arg(2))
                        Case "clear" : clipboard.clear()
                    End Select
                    Console.WriteLine("containsImage: {0}", clipboard.containsImage())
                    ' getImageBase64 gives an empty string when the clipboard holds no image, so 0
                    ' characters are printed.
                    Console.WriteLine("getImageBase64: {0} Zeichen", Len(clipboard.getImageBase64()))
                Case "user"
                    Dim user As Object = CreateObject("ObdeZo.c_wmUser")
                    If arg(1) IsNot Nothing Then user.filename = arg(1)
                    Console.WriteLine("Status: {0}  licence: {1}", user.Status, user.licence)
                    ' headers must come back as a string array, or CType throws.
                    Console.WriteLine(String.Join(vbLf, CType(user.headers, String())))
                Case "install-user"
                    Console.WriteLine("installUserFile: {0}", CreateObject("ObdeZo.c_wmUser").installUserFile(arg(1)))
                Case "read"
                    ' This class is created directly rather than through CreateObject, and the
                    ' Using block disposes the reader after the last line.
                    Using reader As New ObdeZo.encodedStreamReader(arg(1))
                        Do Until reader.EndOfStream
                            Console.WriteLine(reader.ReadLine())
                        Loop
                    End Using
                Case "projects"
                    Dim projects As Object = CreateObject("ObdeZo.wm_Projects")
                    ' Setting these changes the stored settings that later wm_Projects objects
                    ' read, not just this object.
                    If arg(1) IsNot Nothing Then projects.projectBaseDirectory = arg(1)
                    If arg(2) IsNot Nothing Then projects.projectSearchPattern = arg(2)
                    Console.WriteLine("projectBaseDirectory: " & projects.projectBaseDirectory)
                    Console.WriteLine("projectSearchPattern: " & projects.projectSearchPattern)
                    ' Without arguments the object's own base folder and pattern are used. A
                    ' pattern that matches nothing gives the single entry "-".
                    Console.WriteLine("projects: " & String.Join(", ", CType(projects.getProjectArray(), String())))
                    Console.WriteLine("activeProject: " & projects.activeProject)
                    Console.WriteLine("projectDirectory: " & projects.projectDirectory())
                Case "project-create"
                    Dim projects As Object = CreateObject("ObdeZo.wm_Projects")
                    ' If(x, "") turns each missing argument into an empty string. Because a
                    ' created project becomes the active one, projectDirectory then points at it.
                    Console.WriteLine("createProject: {0}", projects.createProject(arg(1), If(arg(2), ""), If(arg(3), ""), If(arg(4), "")))
                    Console.WriteLine("projectDirectory: " & projects.projectDirectory())
                Case "project-new"
                    Console.WriteLine(CreateObject("ObdeZo.wm_Projects").showProjectNewForm())
                Case "project-structure"
                    CreateObject("ObdeZo.wm_Projects").showProjectBasicSettings()
                Case "project-load"
                    Dim fileName As String = ""
                    ' Arguments are evaluated left to right, and the ByRef copy-back happens when
                    ' the call returns. The third argument therefore prints the name the dialog
                    ' chose.
                    Console.WriteLine("{0}: {1}", CreateObject("ObdeZo.wm_Projects").showProjectLoad(fileName), fileName)
                Case "project-save"
                    Dim fileName As String = ""
                    Dim items As New Dictionary(Of String, String)
                    ' The loop prints whatever entries the dialog leaves in items.
                    Console.WriteLine("{0}: {1}", CreateObject("ObdeZo.wm_Projects").showProjectSave(arg(1), fileName, items), fileName)
                    For Each item In items
                        Console.WriteLine("{0}: {1}", item.Key, item.Value)
                    Next
                Case "header"
                    ' For Each over a Collection yields values, not keys. The key names of
                    ' [Header] are therefore read through c_wmINI, in file order, and used to
                    ' index the header.
                    Dim header As Collection = CreateObject("ObdeZo.wm_Projects").wm_prjGetFileHeader(arg(1))
                    Dim ini As Object = CreateObject("ObdeZo.c_wmINI")
                    ini.iniFileName = arg(1)
                    For Each key As String In ini.getINISectionValues("Header")
                        ' TypeName shows the type each "(type)" prefix converted the value to,
                        ' such as Double, Date or Boolean.
                        Console.WriteLine("{0} = {1} ({2})", key, header(key), TypeName(header(key)))
                    Next
                Case "test2"
                    CreateObject("ObdeZo.INIFiles.TestClass").Test2()
                Case Else
                    Console.WriteLine("Aufruf: Example <verb> [Argumente]; die Verben stehen im README.")
            End Select
        Catch ex As Exception
            ' Catching an exception sets Err, so a number raised by the COM class, such as 3001,
            ' is printed with the message.
            Console.WriteLine("Fehler {0}: {1}", Err.Number, ex.Message)
        End Try
    End Sub

End Module
