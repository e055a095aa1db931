''' <summary>
''' Window helpers shared by the bar and its panels.
''' </summary>
Public Class Helper
    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const WS_EX_TOOLWINDOW As Integer = &H80
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Keeps the window out of Alt+Tab by adding the tool-window extended style to the ones it has.
    ''' A zero handle, from a window not shown yet, is left alone by Windows.
    ''' </summary>
    Public Shared Sub RemoveFromAltTab(hwnd As IntPtr)
        SetWindowLong(hwnd, GWL_EXSTYLE, GetWindowLong(hwnd, GWL_EXSTYLE) Or WS_EX_TOOLWINDOW)
    End Sub
End Class
