Imports System.Drawing

Public Class ProgressAndClipboardTests

    <Fact>
    Public Sub ProgressWindowShowsBarAndInfoLines()
        Dim progress As Object = CreateObject("ObdeZo.c_progress")
        progress.wmShow()
        progress.wmSetContents(0.5, "Berechnung", "Schritt 2 von 4")
        progress.wmRefresh()
        ' The window is found among the open forms, and Single requires exactly one to be open.
        Dim window As ObdeZo.frm_progress = Application.OpenForms.OfType(Of ObdeZo.frm_progress).Single
        Assert.Equal("Berechnung", window.myInfo1)
        Assert.Equal("Schritt 2 von 4", window.myInfo2)
        ' A factor of 0.5 puts the bar at 50.
        Assert.Equal(50, window.Controls.OfType(Of ProgressBar).Single.Value)
        Assert.NotNull(window.Controls.OfType(Of PictureBox).Single.Image)
        progress.wmUnload()
        Assert.Empty(Application.OpenForms.OfType(Of ObdeZo.frm_progress))
    End Sub

    <Fact>
    Public Sub FactorZeroHidesBarAndLongInfoWidensWindowUpToLimit()
        Using window As New ObdeZo.frm_progress
            window.Show()
            Dim bar As ProgressBar = window.Controls.OfType(Of ProgressBar).Single
            Dim startHeight As Integer = window.Height, startWidth As Integer = window.Width
            ' A factor of 0 hides the bar, and the window shrinks by the bar's height.
            window.myFactor = 0
            Assert.False(bar.Visible)
            Assert.Equal(startHeight - bar.Height, window.Height)
            window.myInfo1 = New String("W"c, 200)
            ' 200 characters of info would need more width than allowed, so the window stops at
            ' 2.5 times its starting width.
            Assert.Equal(CInt(2.5 * startWidth), window.Width)
            ' Factors above 1 are rejected.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() window.myFactor = 2)
        End Using
    End Sub

    <Fact>
    Public Sub PutsTextAndImagesOnTheClipboard()
        Dim wmClipboard As Object = CreateObject("ObdeZo.c_wmClipboard")
        wmClipboard.setText("Hallo")
        Assert.Equal("Hallo", Clipboard.GetText())
        Assert.False(CBool(wmClipboard.containsImage()))
        Assert.Equal("", wmClipboard.getImageBase64())

        wmClipboard.setResBitmap(1)
        Assert.True(CBool(wmClipboard.containsImage()))
        wmClipboard.clear()
        Assert.False(CBool(wmClipboard.containsImage()))

        Dim imageFile As String = Path.Combine(NewFolder(), "bild.png")
        ' Call is needed to use a New expression as a statement. It writes a 4 × 4 PNG for the
        ' file and Base64 paths.
        Call New Bitmap(4, 4).Save(imageFile, Imaging.ImageFormat.Png)
        wmClipboard.setFileBitmap(imageFile)
        Assert.True(CBool(wmClipboard.containsImage()))
        wmClipboard.clear()
        ' Base64 of the PNG file's bytes must give an image on the clipboard too.
        wmClipboard.setImageFromBase64(Convert.ToBase64String(File.ReadAllBytes(imageFile)))
        Assert.True(CBool(wmClipboard.containsImage()))

        ' Data under a format name of our own must be readable through the WinForms Clipboard.
        wmClipboard.SetData("Zeile 1", "ObdeZo.Zeile")
        Assert.Equal("Zeile 1", Clipboard.GetData("ObdeZo.Zeile"))
        ' xLock and xUnlock are called as a pair. Here they only need to return without error.
        wmClipboard.xLock()
        wmClipboard.xUnlock()
    End Sub

    <Fact>
    Public Sub UnknownResourceRaisesError3001()
        Try
            ' Bitmap resource 999 doesn't exist.
            CreateObject("ObdeZo.c_wmClipboard").setResBitmap(999)
        Catch ex As Exception
            ' Err is set when the exception is caught, so the raised number can be checked. The
            ' message names the missing bitmap.
            Assert.Equal(3001, Err.Number)
            Assert.Contains("bmp999", ex.Message)
            Return
        End Try
        ' Reached only if no error was raised.
        Assert.True(False, "no error raised")
    End Sub

End Class
