''' <summary>
''' The window system-menu calls MDIParent1 makes to take Close (SC_CLOSE, 61536) off its system
''' menu. They are Windows DLL calls (user32 GetSystemMenu/RemoveMenu) with no counterpart here, so
''' they have no effect and return 0.
''' </summary>
Module modApi
    Public Function apiGetSystemMenu(ByVal hWnd As Integer, ByVal bRevert As Integer) As Integer
        Return 0
    End Function

    Public Function apiRemoveMenu(ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
        Return 0
    End Function
End Module
