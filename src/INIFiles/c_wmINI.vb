Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Reads and writes Windows INI files: "[Section]" lines and "key=value" lines below them. Section
''' and key names are compared without case; the value is the text after the first "=".
''' </summary>
<Guid("D78A94A0-9B5B-406F-A4D6-DFF621D6A221"), ClassInterface(ClassInterfaceType.AutoDual), ProgId("ObdeZo.c_wmINI")>
Public Class c_wmINI

	Private p_iniFileName As String
	Private p_userIniFileName As String

	Public Property iniFileName As String
		Get
			Return p_iniFileName
		End Get
		Set(value As String)
			p_iniFileName = value
		End Set
	End Property

	''' <summary>
	''' Where set, read before iniFileName and written instead of it.
	''' </summary>
	Public Property userIniFileName As String
		Get
			Return p_userIniFileName
		End Get
		Set(value As String)
			p_userIniFileName = value
		End Set
	End Property

	''' <summary>
	''' The value of key in [section] from userIniFileName, else from iniFileName, else
	''' defaultValue. Quotes around the value are dropped unless keepQuotes is set, and %NAME% parts
	''' are replaced by environment variables when expandEnvironmentVariables is set.
	''' </summary>
	Public Function getINI(section As String, key As String, defaultValue As String, expandEnvironmentVariables As Boolean, keepQuotes As Boolean) As String
		Dim value As String = Nothing
		If p_userIniFileName <> "" Then value = readValue(p_userIniFileName, section, key)
		If value Is Nothing Then value = readValue(p_iniFileName, section, key)
		If value Is Nothing Then Return defaultValue

		If Not keepQuotes And value.Length > 1 And value.StartsWith("""") And value.EndsWith("""") Then value = value.Substring(1, value.Length - 2)
		If expandEnvironmentVariables Then value = Environment.ExpandEnvironmentVariables(value)
		Return value
	End Function

	''' <summary>
	''' Writes key=value into [section] of userIniFileName where set, else of iniFileName. The file,
	''' its folder and the section are created when missing; an existing key is replaced and every
	''' other line kept.
	''' </summary>
	Public Sub writeINI(section As String, key As String, value As String)
		Dim fileName As String = If(p_userIniFileName <> "", p_userIniFileName, p_iniFileName)
		Dim lines As List(Of String) = readLines(fileName)
		Dim keys As List(Of KeyValuePair(Of Integer, String)) = sectionKeys(lines, section)
		Dim found As Integer = keys.FindIndex(Function(k) String.Equals(k.Value, key, StringComparison.OrdinalIgnoreCase))

		If found >= 0 Then
			lines(keys(found).Key) = key & "=" & value
		ElseIf sectionLine(lines, section) < 0 Then
			lines.Add("[" & section & "]")
			lines.Add(key & "=" & value)
		Else
			' A new key goes after the last key of the section.
			lines.Insert(If(keys.Count > 0, keys.Last.Key, sectionLine(lines, section)) + 1, key & "=" & value)
		End If
		Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(fileName)))
		File.WriteAllLines(fileName, lines, System.Text.Encoding.Default)
	End Sub

	''' <summary>
	''' The key names of [section] in file order.
	''' </summary>
	Public Function getINISectionValues(section As String) As String()
		Return sectionKeys(readLines(p_iniFileName), section).Select(Function(k) k.Value).ToArray
	End Function

	Private Function readValue(fileName As String, section As String, key As String) As String
		Dim lines As List(Of String) = readLines(fileName)
		For Each entry As KeyValuePair(Of Integer, String) In sectionKeys(lines, section)
			If String.Equals(entry.Value, key, StringComparison.OrdinalIgnoreCase) Then
				Return lines(entry.Key).Substring(lines(entry.Key).IndexOf("=") + 1).Trim
			End If
		Next
		Return Nothing
	End Function

	''' <summary>
	''' A missing file reads as no lines.
	''' </summary>
	Private Function readLines(fileName As String) As List(Of String)
		If fileName = "" OrElse Not File.Exists(fileName) Then Return New List(Of String)
		Return File.ReadAllLines(fileName, System.Text.Encoding.Default).ToList
	End Function

	Private Function sectionLine(lines As List(Of String), section As String) As Integer
		Return lines.FindIndex(Function(l) String.Equals(l.Trim, "[" & section & "]", StringComparison.OrdinalIgnoreCase))
	End Function

	''' <summary>
	''' The key lines of [section] as (line index, key name); comment lines starting with ";" are
	''' passed over.
	''' </summary>
	Private Function sectionKeys(lines As List(Of String), section As String) As List(Of KeyValuePair(Of Integer, String))
		Dim keys As New List(Of KeyValuePair(Of Integer, String))
		Dim start As Integer = sectionLine(lines, section)
		If start < 0 Then Return keys

		For i As Integer = start + 1 To lines.Count - 1
			Dim line As String = lines(i).Trim
			If line.StartsWith("[") Then Exit For
			If line.Contains("=") And Not line.StartsWith(";") Then
				keys.Add(New KeyValuePair(Of Integer, String)(i, line.Substring(0, line.IndexOf("=")).Trim))
			End If
		Next
		Return keys
	End Function

End Class
