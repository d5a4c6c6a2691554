''' <summary>
''' Tests the merging of package menus and the version lookup by AppId. Each test writes package
''' folders under its own root and hands them to c_WMPackage.directories. The main menu is taken
''' from the lowest AppId, and [pkg:n] and [pkg:] placeholders pull in the other menus.
''' </summary>
Public Class PackageTests

    Private ReadOnly p_root As String = NewFolder()

    ''' <summary>
    ''' A package folder with p.pkg naming its AppId, version and menu file p.menu.
    ''' </summary>
    Private Function package(folder As String, appId As Integer, version As String, menu As String) As String
        Dim packageFolder As String = Path.Combine(p_root, folder)
        Directory.CreateDirectory(packageFolder)
        ' p.pkg is an INI file. [Package] gives the AppId and Version, and [Files] names the menu
        ' file in the same folder.
        WriteFile(packageFolder, "p.pkg", "[Package]", "AppId=" & appId, "Name=Paket " & appId, "Version=" & version, "[Files]", "Menu=p.menu")
        File.WriteAllText(Path.Combine(packageFolder, "p.menu"), menu)
        Return packageFolder
    End Function

    Private Function packages(ParamArray folders As String()) As Object
        Dim wmPackage As Object = CreateObject("ObdeZo.c_WMPackage")
        wmPackage.directories = folders.ToDictionary(Function(f) Path.GetFileName(f), Function(f) f)
        Return wmPackage
    End Function

    <Fact>
    Public Sub MergesMenusIntoMainMenuOfLowestAppId()
        ' The main menu belongs to AppId 1: "A[pkg:12]-[pkg:]". [pkg:12] is replaced by "B;", and
        ' [pkg:] takes the menu no placeholder names, AppId 20's "C;". The result is "AB;-C;",
        ' written after a comment line.
        Dim wmPackage As Object = packages(package("b", 12, "1.5", "B;"), package("a", 1, "2.0", "A[pkg:12]-[pkg:]"), package("c", 20, "0.9", "C;"))
        Dim menuFile As String = Path.Combine(p_root, "out.menu")
        Assert.True(CBool(wmPackage.menufile(menuFile)))
        Assert.Equal("' menu compiled from packages" & Environment.NewLine & "AB;-C;", File.ReadAllText(menuFile))
    End Sub

    <Fact>
    Public Sub GivesVersionOfPackage()
        Dim wmPackage As Object = packages(package("a", 1, "2.0", ""), package("b", 12, "1.5", ""))
        Assert.Equal("1.5", wmPackage.packageVersionString(12))
        ' An AppId that no package has gives "??".
        Assert.Equal("??", wmPackage.packageVersionString(99))
    End Sub

    <Fact>
    Public Sub FirstPackageOfAppIdWinsAndUnplacedMenusNeedPlaceholder()
        ' Both "b" and "b2" claim AppId 12. The first in directories order wins, so "X;" is
        ' dropped. "C;" has no [pkg:] to go into and is left out, which gives "AB;".
        Dim wmPackage As Object = packages(package("a", 1, "2.0", "A[pkg:12]"), package("b", 12, "1.5", "B;"), package("b2", 12, "1.6", "X;"), package("c", 20, "0.9", "C;"))
        Assert.Equal("AB;", wmPackage.menustring())
        ' The target's folder doesn't exist, so menufile returns False.
        Assert.False(CBool(wmPackage.menufile(Path.Combine(p_root, "fehlt", "out.menu"))))
    End Sub

End Class
