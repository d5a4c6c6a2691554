' Holds a file name in a settable property and offers a shared method that shows a test message
' box.
Namespace INIFiles
Public Class TestClass

	Private p_fileName As String

	Public Property fileName As String
		Get
			Return p_fileName
		End Get
		Set(value As String)
			p_fileName = value
		End Set
	End Property

	Public Shared Sub Test2()
		MsgBox("Test2", MsgBoxStyle.OkOnly)
	End Sub

End Class
End Namespace
