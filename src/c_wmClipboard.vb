' Exposes clipboard operations to COM callers: it places text, or bitmaps taken from a file, a
' named resource or a Base64 string, on the clipboard, and reads the clipboard image back as
' Base64. Every image path ends in SetData, which uses the Bitmap format when no format is given.
' xLock and xUnlock keep the p_clipboardOpen flag in step with clipBoardDLL's open and close
' calls.
Imports System.Windows.Forms.Clipboard
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices


<Guid("FDE2AF46-DC82-426B-ADD7-26CCCC6E4671"), ClassInterface(ClassInterfaceType.AutoDual), ProgId("ObdeZo.c_wmClipboard")> _
Public Class c_wmClipboard


  Private p_clipboardOpen As Boolean
  'Clipboard
  Public Sub setText(textData As String)
    Clipboard.SetData(DataFormats.Text, textData)
  End Sub

  Public Sub setFileBitmap(filename)

    Dim bmp As Bitmap = Image.FromFile(filename, True)

    SetData(bmp, Nothing)

  End Sub

  Public Sub setResBitmap(bmpID)
    Dim bmp As Bitmap = Nothing
    ' Resource names are "bmp" followed by the ID, so ID 5 looks up "bmp5".
    Dim resName As String = "bmp" & bmpID

    Try
      bmp = CType(My.Resources.ResourceManager.GetObject(resName), Bitmap)

    Catch ex As Exception
      Err.Raise(3001, , "Resource kann nicht geladen werden:" & vbCrLf & resName)

    End Try

    ' GetObject returns Nothing for an unknown name instead of throwing, so this check raises the
    ' same error 3001 as a failed load.
    If bmp Is Nothing Then
      Err.Raise(3001, , "Resource kann nicht geladen werden:" & vbCrLf & resName)
    End If
    SetData(bmp, Nothing)

  End Sub



  Public Function containsImage() As Boolean
    Return Clipboard.ContainsImage()
  End Function

  Public Function getImageBase64() As String

    Dim retStr As String

    If Clipboard.ContainsImage() Then

      Dim bmp As Image = Clipboard.GetImage()

      ' The image is saved as BMP into memory, and those bytes become the Base64 result.
      retStr = Convert.ToBase64String(CType(ToStream(bmp, ImageFormat.Bmp), MemoryStream).ToArray())

    Else
      ' With no image on the clipboard, an empty string comes back instead of an error.
      retStr = ""
    End If

    Return retStr
  End Function

  Public Sub clear()
    Clipboard.Clear()
  End Sub

  Public Sub setImageFromBase64(ByRef base64String As String)
    Dim imBytes() As Byte = Convert.FromBase64String(base64String)

    Dim bmp As Bitmap
    Using ms = New MemoryStream(imBytes)
      ' A copy, because an image read from a stream needs that stream as long as it is used.
      bmp = New Bitmap(Image.FromStream(ms))
    End Using

    SetData(bmp, Nothing)
  End Sub


  Private Function ToStream(image As Image, format As ImageFormat) As IO.Stream
    Dim stream = New System.IO.MemoryStream()
    image.Save(stream, format)
    ' Rewinds so the stream is read from its first byte.
    stream.Position = 0
    Return stream
  End Function

  Public Sub SetData(data As Object, Optional ByVal myFormat As String = Nothing)
    Try

      If myFormat Is Nothing Then myFormat = DataFormats.Bitmap
      Clipboard.SetData(myFormat, data)

      If Err.Number <> 0 Then

        Err.Raise(Err.Number, "SetData", Err.Description)

      End If
    Catch ex As Exception
      Throw
    End Try
  End Sub


  Sub xLock()
    Try
      ' The flag is set only when OpenClipboard returns nonzero, and any exception also leaves it
      ' set.
      p_clipboardOpen = (clipBoardDLL.OpenClipboard(0) <> 0)
    Catch ex As Exception
      p_clipboardOpen = True
    End Try
  End Sub

  Sub xUnlock()
    Try
      clipBoardDLL.CloseClipboard()
    Catch ex As Exception
    End Try
    ' Cleared even if CloseClipboard threw.
    p_clipboardOpen = False
  End Sub


End Class
