' Reads a materials XML file and answers queries about it for .NET and COM callers. Assigning
' XMLFileName, which the constructor does, loads the file into an XPathDocument whose navigator
' every query uses, resets the value cache and fills the id-keyed property dictionaries. Queries
' then list visible materials in index order, list a material's property names, and return
' property values or display names by name or numeric id. Values are parsed with the current
' culture's decimal separator and cached per material and property name until the file name is set
' again. Load and parse failures do not throw; they leave readOK False with a message in xmlError,
' and queries give empty lists, False or Nothing.
Imports System.Runtime.InteropServices
Imports System.Xml.XPath

<GuidAttribute("E0172928-79D1-4817-B8F3-D8FAD391E4FA")>
<ClassInterface(ClassInterfaceType.AutoDual)>
<ProgIdAttribute("ObdeZo.c_Materials")>
Public Class c_Materials

	''' <summary>
	''' File name that the constructor joins to the installation directory.
	''' </summary>
	Private Const MATDB_FILENAME As String = "wm_Material.xml"
	Private p_XMLFileName As String
	Private p_XMLFileWellFormed As Boolean
	Private p_XMLReadErrorMessage As String
	Private p_xPathDocument As XPathDocument
	Private p_xPathNavigator As XPathNavigator
	''' <summary>
	''' Cache of parsed values keyed by (material name, property name); the XMLFileName setter
	''' replaces it, so a new file never answers from the previous file's values.
	''' </summary>
	Private p_ValueBuffer As Dictionary(Of Tuple(Of String, String), cMaterialProperty)
	Private p_materialsList As New List(Of String)
	Private propertiesRead As Boolean
	''' <summary>
	''' The property dictionaries are keyed by the numeric id of each property entry and are filled
	''' only by readProperties; propertyNamesW holds the html name with Greek entities turned into
	''' characters.
	''' </summary>
	Friend propertyNames As New Dictionary(Of Integer, String)
	Friend propertyNamesW As New Dictionary(Of Integer, String)
	Friend propertyAliases As New Dictionary(Of Integer, String)
	Friend propertyDescriptions As New Dictionary(Of Integer, String)

	''' <summary>
	''' One cached value together with the unit read beside it.
	''' </summary>
	Private Class cMaterialProperty

		Public value As Double
		Public unit As String
		Public origin As String

	End Class


	<ComVisibleAttribute(True)>
	Public Property XMLFileName As String
		Get
			Return Me.p_XMLFileName
		End Get
		Set(value As String)
			' Order matters: the cache is reset before loading, and readProperties needs the
			' navigator that loadXML has just set or cleared.
			Me.p_xPathDocument = Nothing
			Me.p_XMLFileName = value
			Me.p_ValueBuffer = New Dictionary(Of Tuple(Of String, String), cMaterialProperty)
			Me.loadXML()
			readProperties()
		End Set
	End Property

	''' <summary>
	''' Fills the property dictionaries from /materials/properties/property. Entries without id or
	''' name are skipped; html, alias and description are optional. A duplicate or non-numeric id
	''' throws, ending the read with propertiesRead False; a loaded file then reports readOK False
	''' with the message in xmlError.
	''' </summary>
	Public Sub readProperties()
		Me.propertiesRead = False
		Try
			Me.propertyNames.Clear()
			Me.propertyNamesW.Clear()
			Me.propertyAliases.Clear()
			Me.propertyDescriptions.Clear()

			' If loading failed the navigator is Nothing and this Select throws; the Catch then
			' keeps the load's own message, because it writes one only while a navigator exists.
			For Each propertyEntry As XPathNavigator In Me.p_xPathNavigator.Select("/materials/properties/property")
				Dim ID As Integer = 0
				Dim propertyName As String = ""
				Dim propertyNameW As String = ""
				Dim propertyDescription As String = ""

				Dim fieldNavigator As XPathNavigator
				fieldNavigator = propertyEntry.SelectSingleNode("id")
				If Not IsNothing(fieldNavigator) Then
					ID = CInt(fieldNavigator.Value)
					fieldNavigator = propertyEntry.SelectSingleNode("name")
					' Without a name the id is not recorded, and the html, alias and description
					' of that entry are not read either.
					If Not IsNothing(fieldNavigator) Then
						propertyName = fieldNavigator.Value
						Me.propertyNames.Add(ID, propertyName)
						fieldNavigator = propertyEntry.SelectSingleNode("html")
						If Not IsNothing(fieldNavigator) Then
							propertyNameW = htmlToAscW(fieldNavigator.Value)
							Me.propertyNamesW.Add(ID, propertyNameW)
						End If
						fieldNavigator = propertyEntry.SelectSingleNode("alias")
						If Not IsNothing(fieldNavigator) Then
							Me.propertyAliases.Add(ID, fieldNavigator.Value)
						End If
						fieldNavigator = propertyEntry.SelectSingleNode("description")
						If Not IsNothing(fieldNavigator) Then
							propertyDescription = fieldNavigator.Value
							Me.propertyDescriptions.Add(ID, propertyDescription)
						End If
					End If
				End If
			Next
			Me.propertiesRead = True
		Catch ex As Exception
			Me.propertiesRead = False
			If Me.p_xPathNavigator IsNot Nothing Then
				Me.p_XMLFileWellFormed = False
				Me.p_XMLReadErrorMessage = ex.Message
			End If
		End Try
	End Sub

	''' <summary>
	''' Turns Greek HTML entities into their characters and strips the &amp; and ; from any other
	''' &amp;...; sequence, e.g. "&amp;Delta;T" becomes ChrW(916) &amp; "T" and "&amp;deg;" becomes
	''' "deg".
	''' </summary>
	Public Function htmlToAscW(htmlEncodedString As String) As String
		Dim ampPosition As Integer
		Dim colPosition As Integer
		Dim htmlNotation As String
		Dim SpecialCharDic As New Dictionary(Of String, Long) ' HTML notation to unicode character id
		SpecialCharDic.Add("&Alpha;", 913)
		SpecialCharDic.Add("&Beta;", 914)
		SpecialCharDic.Add("&Gamma;", 915)
		SpecialCharDic.Add("&Delta;", 916)
		SpecialCharDic.Add("&Epsilon;", 917)
		SpecialCharDic.Add("&Zeta;", 918)
		SpecialCharDic.Add("&Eta;", 919)
		SpecialCharDic.Add("&Theta;", 920)
		SpecialCharDic.Add("&Iota;", 921)
		SpecialCharDic.Add("&Kappa;", 922)
		SpecialCharDic.Add("&Lambda;", 923)
		SpecialCharDic.Add("&Mu;", 924)
		SpecialCharDic.Add("&Nu;", 925)
		SpecialCharDic.Add("&Xi;", 926)
		SpecialCharDic.Add("&Omicron;", 927)
		SpecialCharDic.Add("&Pi;", 928)
		SpecialCharDic.Add("&Rho;", 929)
		SpecialCharDic.Add("&Sigma;", 931)
		SpecialCharDic.Add("&Tau;", 932)
		SpecialCharDic.Add("&Upsilon;", 933)
		SpecialCharDic.Add("&Phi;", 934)
		SpecialCharDic.Add("&Chi;", 935)
		SpecialCharDic.Add("&Psi;", 936)
		SpecialCharDic.Add("&Omega;", 937)

		SpecialCharDic.Add("&alpha;", 945)
		SpecialCharDic.Add("&beta;", 946)
		SpecialCharDic.Add("&gamma;", 947)
		SpecialCharDic.Add("&delta;", 948)
		SpecialCharDic.Add("&epsilon;", 949)
		SpecialCharDic.Add("&zeta;", 950)
		SpecialCharDic.Add("&eta;", 951)
		SpecialCharDic.Add("&theta;", 952)
		SpecialCharDic.Add("&iota;", 953)
		SpecialCharDic.Add("&kappa;", 954)
		SpecialCharDic.Add("&lambda;", 955)
		SpecialCharDic.Add("&mu;", 956)
		SpecialCharDic.Add("&nu;", 957)
		SpecialCharDic.Add("&xi;", 958)
		SpecialCharDic.Add("&omicron;", 959)
		SpecialCharDic.Add("&pi;", 960)
		SpecialCharDic.Add("&rho;", 961)
		SpecialCharDic.Add("&sigmaf;", 962)
		SpecialCharDic.Add("&sigma;", 963)
		SpecialCharDic.Add("&tau;", 964)
		SpecialCharDic.Add("&upsilon;", 965)
		SpecialCharDic.Add("&phi;", 966)
		SpecialCharDic.Add("&chi;", 967)
		SpecialCharDic.Add("&psi;", 968)
		SpecialCharDic.Add("&omega;", 969)
		Dim startPosition As Integer = 1

		Do

			' InStr is 1-based and returns 0 when nothing is found, which ends the loop after this
			' pass.
			ampPosition = InStr(startPosition, htmlEncodedString, "&")
			colPosition = InStr(ampPosition + 1, htmlEncodedString, ";")

			If ampPosition > 0 And colPosition > ampPosition Then
				htmlNotation = Mid(htmlEncodedString, ampPosition, (colPosition - ampPosition + 1))
				If SpecialCharDic.ContainsKey(htmlNotation) Then
					' Replace changes every occurrence of this notation at once, so later repeats
					' are already gone when the search reaches them.
					htmlEncodedString = Replace(htmlEncodedString, htmlNotation, ChrW(SpecialCharDic.Item(htmlNotation)))
				Else
					htmlEncodedString = Replace(htmlEncodedString, htmlNotation, Mid(htmlNotation, 2, Len(htmlNotation) - 2))
				End If
			End If
			' The search resumes one past the old ampersand, which now holds the replacement's
			' first character, so that spot is not scanned again.
			startPosition = ampPosition + 1

		Loop While ampPosition > 0

		Return htmlEncodedString
	End Function

	<ComVisibleAttribute(False)>
	Public ReadOnly Property materialsList() As List(Of String)
		Get
			Dim materialEntry As XPathNavigator
			Dim matList As Dictionary(Of Integer, String)
			Dim mIndexList As List(Of Integer)
			Dim matIndex As Integer
			Dim isHidden As Boolean

			If Me.p_materialsList Is Nothing Then Return Me.p_materialsList
			Try
				matList = New Dictionary(Of Integer, String)
				' Reloads only when no document is held, as after a failed load in the setter; a
				' failing reload leaves the navigator Nothing and the outer Catch returns the
				' cleared list.
				If Me.p_xPathDocument Is Nothing Then
					Me.loadXML()
				End If
				Me.p_materialsList.Clear()


				For Each materialEntry In Me.p_xPathNavigator.Select("/materials/material")
					Try
						isHidden = False
						Try
							' A missing or non-Boolean hidden attribute makes CBool throw, and the
							' entry then counts as visible.
							isHidden = CBool(materialEntry.GetAttribute("hidden", ""))
						Catch ex As Exception
							isHidden = False
						End Try
						If Not isHidden Then
							matList.Add(CInt(materialEntry.GetAttribute("index", "")), materialEntry.GetAttribute("name", ""))
						End If

					Catch ex As Exception
						' An entry whose index is missing, non-numeric or already used is filed
						' under key 999; a second such entry throws here too, and the outer Catch
						' then returns the cleared list.
						matList.Add(999, materialEntry.GetAttribute("name", ""))
					End Try
				Next
				mIndexList = matList.Keys.ToList

				' Sorting the keys orders the names by index, e.g. indexes 3, 1 and 999 give the
				' names of 1, then 3, then the 999 entry.
				mIndexList.Sort()
				For Each matIndex In mIndexList
					Me.p_materialsList.Add(matList.Item(matIndex))
				Next
			Catch ex As Exception

			End Try
			Return Me.p_materialsList
		End Get
	End Property

	''' <summary>
	''' COM callers get an array because the List form is marked not COM-visible.
	''' </summary>
	<ComVisibleAttribute(True)>
	Public ReadOnly Property materialsArray() As String()
		Get
			Return Me.materialsList().ToArray
		End Get
	End Property

	''' <summary>
	''' Array form of materialPropertyList for COM callers.
	''' </summary>
	<ComVisibleAttribute(True)>
	Public Function materialPropertyArray(ByVal materialName As String) As String()
		Return Me.materialPropertyList(materialName).ToArray
	End Function

	<ComVisibleAttribute(False)>
	Public Function materialPropertyList(ByVal materialName As String) As List(Of String)

		Dim propertyNavigator As XPathNodeIterator
		Dim propertyList As List(Of String)

		Try
			propertyList = New List(Of String)
			' Only the material of exactly that name; without a loaded file the list stays empty.
			propertyNavigator = Me.p_xPathNavigator.Select(String.Format("/materials/material[@name={0}]/property", xPathLiteral(materialName)))
			For Each propertyEntry As XPathNavigator In propertyNavigator
				propertyList.Add(propertyEntry.GetAttribute("name", ""))
			Next
			Return propertyList

		Catch ex As Exception
			Return New List(Of String)
		End Try
	End Function

	''' <summary>
	''' Gives text as an XPath string literal that may hold either quote: Balken 2" becomes
	''' concat('','Balken 2"') and O'Neil becomes concat('','O',"'",'Neil').
	''' </summary>
	Private Function xPathLiteral(text As String) As String
		Return "concat('','" & Replace(text, "'", "',""'"",'") & "')"
	End Function

	''' <summary>
	''' The sign of propertyIndex selects what comes back, while its absolute value picks the
	''' property id; propertyName is set whenever the id exists.
	''' </summary>
	<ComVisibleAttribute(True)>
	Public Function materialProperty(materialName As String, propertyIndex As Integer, Optional ByRef propertyName As String = "", Optional ByRef propertyUnit As String = "") As Object
		Dim propertyNameW As String = String.Empty
		Try
			If Me.propertyNames.ContainsKey(Math.Abs(propertyIndex)) Then
				If Me.propertyNamesW.ContainsKey(Math.Abs(propertyIndex)) Then
					propertyNameW = Me.propertyNamesW.Item(Math.Abs(propertyIndex))
				End If
				propertyName = Me.propertyNames.Item(Math.Abs(propertyIndex))
			Else
				' An unknown id returns the Boolean False rather than Nothing.
				Return False
			End If
			' Negative ids ask for the display name: the html form if the entry had one, else the
			' plain name, e.g. -5 for an entry with html "&rho;" returns ChrW(961).
			If propertyIndex < 0 Then
				If propertyNameW = String.Empty Then Return propertyName
				Return propertyNameW
			Else
				' Positive ids and 0 look up the value through the property's name.
				Return Me.materialProperty(materialName, propertyName, propertyUnit)
			End If

		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	<ComVisibleAttribute(False)>
	Public Function materialProperty(materialName As String, propertyName As String, Optional ByRef propertyUnit As String = "") As Object
		Dim newValue As cMaterialProperty

		Try
			Dim newKey As Tuple(Of String, String) = Tuple.Create(materialName, propertyName)
			Dim resultFound As Boolean = False
			Dim valueEntry As XPathNavigator
			Try
				' A missing cache counts as a miss instead of failing the lookup.
				resultFound = Me.p_ValueBuffer.ContainsKey(newKey)
			Catch ex As Exception

			End Try
			If resultFound Then
				newValue = Me.p_ValueBuffer.Item(newKey)
				propertyUnit = newValue.unit
				Return newValue.value
			Else
				valueEntry = Me.p_xPathNavigator.SelectSingleNode(String.Format("/materials/material[@name={0}]/property[@name={1}]", xPathLiteral(materialName), xPathLiteral(propertyName)))


				' A missing property returns Nothing and is not cached, so each later call queries
				' the document again.
				If valueEntry Is Nothing Then Return Nothing
				Try
					' A property without a unit child gets an empty unit, because reading Value on
					' Nothing throws.
					propertyUnit = valueEntry.SelectSingleNode("unit").Value
				Catch ex As Exception
					propertyUnit = String.Empty
				End Try
				newValue = New cMaterialProperty
				' A missing or unparsable value throws to the outer Catch, which returns Nothing
				' without caching.
				newValue.value = CDbl(localise(valueEntry.SelectSingleNode("value").Value))
				newValue.unit = propertyUnit
				Me.p_ValueBuffer.Add(newKey, newValue)
				Return newValue.value
			End If
		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Format(1.23, "0.0") gives "1.2" or "1,2" by culture, and its second character is the decimal
	''' separator, so "7.85" becomes "7,85" where the comma is used and CDbl then reads 7.85.
	''' </summary>
	Private Function localise(numberString As String) As String
		Return Replace(numberString, ".",
					   Mid(Format(1.23, "0.0"), 2, 1))
	End Function

	''' <summary>
	''' A failure keeps its message for xmlError.
	''' </summary>
	Private Function loadXML() As Boolean

		Try
			' The document is read from XMLFileName as a path; a missing or malformed file throws
			' into the Catch.
			Me.p_xPathDocument = New XPathDocument(XMLFileName)
			Me.p_xPathNavigator = p_xPathDocument.CreateNavigator()
			Me.p_XMLFileWellFormed = True
			Me.p_XMLReadErrorMessage = String.Empty
			Return True
		Catch ex As Exception
			' Queries must not go on reading a previously loaded file.
			Me.p_xPathNavigator = Nothing
			Me.p_XMLFileWellFormed = False
			Me.p_XMLReadErrorMessage = ex.Message
			Return False
		End Try
	End Function

	<ComVisibleAttribute(True)>
	Public ReadOnly Property readOK As Boolean
		Get
			' File existence is checked on each call and, if the file is missing, overwrites the
			' message in xmlError.
			If Not System.IO.File.Exists(XMLFileName) Then
				Me.p_XMLFileWellFormed = False
				Me.p_XMLReadErrorMessage = String.Format("File not found: {0}", XMLFileName)
				Return False
			End If
			' Otherwise reports the outcome of the last loadXML or readProperties.
			Return Me.p_XMLFileWellFormed
		End Get
	End Property

	<ComVisibleAttribute(True)>
	Public ReadOnly Property xmlError As String
		Get
			Return Me.p_XMLReadErrorMessage
		End Get
	End Property

	''' <summary>
	''' Each assignment to XMLFileName runs the setter, so construction loads the file and reads its
	''' properties.
	''' </summary>
	Public Sub New()


		XMLFileName = "d:\-31- AlveNo\dev\vb.net\TestConfig\TestConfig\mat.xml"
		XMLFileName = System.IO.Path.Combine(Basics.Paths.AlveNoInstallationDirectory, MATDB_FILENAME)
	End Sub

	''' <summary>
	''' Shows the material dialog modally and disposes it once it closes.
	''' </summary>
	Public Sub showMaterialData()
		Dim dlg As New frm_MaterialData
		dlg.ShowDialog()
		If dlg.DialogResult = DialogResult.OK Then

		End If
		dlg.Dispose()

	End Sub

End Class
