''' <summary>
''' The user32 clipboard calls of c_wmClipboard.xLock and xUnlock.
''' </summary>
Friend Module clipBoardDLL
  Friend Declare Function OpenClipboard Lib "user32" (ByVal hWndNewOwner As IntPtr) As Integer
  Friend Declare Function CloseClipboard Lib "user32" () As Integer
End Module
