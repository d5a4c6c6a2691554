' Wraps a single progress form for COM callers: the constructor creates it with a zero factor and
' starting texts, and the other methods show, redraw, close or update that same form.
Imports System.Runtime.InteropServices

<Guid("46718FBE-7FF5-4C39-9A44-C028854F8988"), ClassInterface(ClassInterfaceType.AutoDual), ProgId("ObdeZo.c_progress")> _
Public Class c_progress


  Private p_frm As frm_progress

  Sub New()
    p_frm = New frm_progress
    With p_frm
      .myFactor = 0
      .myInfo1 = "AlveNo"
      .myInfo2 = ""
    End With
  End Sub


  Public Sub wmShow(Optional ByVal modal As Boolean = False)
    p_frm.Show()
  End Sub

  Public Sub wmRefresh()
    p_frm.Refresh()
  End Sub

  Public Sub wmUnload()
    p_frm.Close()
  End Sub

  ''' <summary>
  ''' Stores all three values and then redraws, so callers need no separate wmRefresh.
  ''' </summary>
  Public Sub wmSetContents(ByVal factor As Single, ByVal Info1 As String, ByVal Info2 As String)
    With p_frm
      .myFactor = factor
      .myInfo1 = Info1
      .myInfo2 = Info2
      .Refresh()
    End With
  End Sub
End Class
