''' <summary>
''' Tests the material database class through late binding, as the host uses it. Most tests read the
''' shipped database, whose visible materials run C16 to GL28h and whose C24 has six properties. The
''' others point XMLFileName at small files written for the test, covering a missing or broken file,
''' name matching, index order and culture-dependent decimals. One test drives the grid dialog
''' directly and checks that it shows the same data.
''' </summary>
Public Class MaterialsTests

    ''' <summary>
    ''' xUnit creates a new instance for each test, so a file set through XMLFileName stays within
    ''' that one test.
    ''' </summary>
    Private ReadOnly p_materials As Object = CreateObject("ObdeZo.c_Materials")

    <Fact>
    Public Sub OpensShippedDatabaseAndReportsMissingOrMalformedFile()
        Assert.True(CBool(p_materials.readOK))

        p_materials.XMLFileName = Path.Combine(NewFolder(), "fehlt.xml")
        Assert.False(CBool(p_materials.readOK))
        Assert.StartsWith("File not found", CStr(p_materials.xmlError))
        ' After a failed read, lookups give an empty list and Nothing instead of throwing.
        Assert.Empty(CType(p_materials.materialPropertyArray("C24"), String()))
        Assert.Null(p_materials.materialProperty("C24", "fmk"))

        ' An unclosed element makes the XML malformed. Only a non-empty error text is required,
        ' not a particular message.
        p_materials.XMLFileName = WriteFile(NewFolder(), "kaputt.xml", "<materials><material>")
        Assert.False(CBool(p_materials.readOK))
        Assert.NotEmpty(CStr(p_materials.xmlError))
    End Sub

    <Fact>
    Public Sub ListsVisibleMaterialsInIndexOrder()
        Assert.Equal({"C16", "C24", "C30", "GL24h", "GL28h"}, CType(p_materials.materialsArray, String()))
    End Sub

    <Fact>
    Public Sub ListsPropertiesOfMaterial()
        Assert.Equal({"fmk", "ft0k", "fc0k", "fvk", "E0mean", "rhok"}, CType(p_materials.materialPropertyArray("C24"), String()))
    End Sub

    <Fact>
    Public Sub ReadsValueWithUnitAndDisplayName()
        Dim name As String = "", unit As String = ""
        ' A positive id selects a property by its position, 1 being fmk. name and unit are filled
        ' through ByRef.
        Assert.Equal(Of Object)(24.0, p_materials.materialProperty("C24", 1, name, unit))
        Assert.Equal("fmk", name)
        Assert.Equal("N/mm²", unit)
        Assert.Equal(Of Object)(24.0, p_materials.materialProperty("C24", "fmk"))
        Assert.Equal(Of Object)(350.0, p_materials.materialProperty("C24", "rhok", unit))
        Assert.Equal("kg/m³", unit)
        ' -6 asks for the display name of the sixth property, rhok, which is shown with a Greek
        ' letter.
        Assert.Equal("ρk", p_materials.materialProperty("C24", -6))
        ' An unknown id gives the Boolean False, not Nothing.
        Assert.Equal(False, p_materials.materialProperty("C24", 99))
    End Sub

    <Fact>
    Public Sub ReadsOnlyTheMaterialOfThatExactName()
        ' "C24 alt" shares the prefix of "C24", and the third name holds a double quote. The third
        ' material's attribute is therefore written in single quotes. Lookups must match the whole
        ' name and cope with the quote.
        p_materials.XMLFileName = WriteFile(NewFolder(), "m.xml", "<materials>",
            "<material name=""C24 alt"" index=""1""><property name=""fmk""><value>99</value></property><property name=""alt""><value>1</value></property></material>",
            "<material name=""C24"" index=""2""><property name=""fmk""><value>24</value></property></material>",
            "<material name='Balken 2""' index=""3""><property name=""fmk""><value>7.5</value></property></material>", "</materials>")
        Assert.Equal({"fmk"}, CType(p_materials.materialPropertyArray("C24"), String()))
        Assert.Equal(Of Object)(24.0, p_materials.materialProperty("C24", "fmk"))
        Assert.Equal({"fmk"}, CType(p_materials.materialPropertyArray("Balken 2"""), String()))
        Assert.Equal(Of Object)(7.5, p_materials.materialProperty("Balken 2""", "fmk"))
    End Sub

    <Fact>
    Public Sub MaterialDataDialogShowsAllMaterialsWithTheirValues()
        Using dialog As New ObdeZo.frm_MaterialData
            dialog.Show()
            Dim grid As DataGridView = dialog.dgvMaterials
            ' Rows follow the index order, the same order as materialsArray.
            Assert.Equal({"C16", "C24", "C30", "GL24h", "GL28h"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
            Assert.Equal("ρk", grid.Columns("rhok").HeaderText)
            Assert.Equal("Rohdichte, charakteristischer Wert", grid.Columns("rhok").ToolTipText)
            ' Row 1 is C24. The cell joins value and unit with a space.
            Assert.Equal("24 N/mm²", grid.Rows(1).Cells("fmk").Value)
            dialog.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub GreekEntitiesBecomeLettersAndOtherEntitiesTheirName()
        ' Greek entities turn into letters, and any other entity turns into its bare name, so
        ' &deg; becomes "deg".
        Assert.Equal("ΔT = 5 degC, αα", New ObdeZo.c_Materials().htmlToAscW("&Delta;T = 5 &deg;C, &alpha;&alpha;"))
    End Sub

    <Fact>
    Public Sub MaterialWithoutNumericIndexComesLast()
        ' "x" is not a number, so B sorts after A even though it comes first in the file.
        p_materials.XMLFileName = WriteFile(NewFolder(), "m.xml", "<materials><material name=""B"" index=""x""/><material name=""A"" index=""5""/></materials>")
        Assert.Equal({"A", "B"}, CType(p_materials.materialsArray, String()))
    End Sub

    <Fact>
    Public Sub ValueTakesDecimalSeparatorOfCulture()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE uses a comma as its decimal separator, so reading 14.5 checks that the value
        ' survives that culture. The Finally restores the thread's culture for later tests.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(Of Object)(14.5, p_materials.materialProperty("C24", "ft0k"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
