' Holds the Win32 declarations and the process-id list shared with Form1, and does the work of
' making a window borderless and full screen. Fullscreen finds a process's main window and saves
' its current rectangle to settings under "temp" plus the id. It then sets the window style to
' visible only, which drops the caption and border, stretches the window over the primary screen,
' and records the id once. Form1's restore handler reads the same four keys, so the section and
' key names must stay in step on both sides.
Imports System.Runtime.InteropServices
Imports System.IntPtr
Module Module1
    ''' <summary>
    ''' The 32-bit and 64-bit entry points are private; callers go through SetWindowLongPtr, which
    ''' picks one of them.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowLong")> _
    Private Function SetWindowLong32(ByVal hWnd As System.IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    End Function
    <DllImport("user32.dll", EntryPoint:="SetWindowLongPtr")> _
    Private Function SetWindowLongPtr64(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As IntPtr
    End Function
    Declare Function MoveWindow Lib "user32" _
     (ByVal hwnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Boolean

    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
    ''' <summary>
    ''' Holds process ids, as passed to Fullscreen, with no duplicates; Form1 builds the Restore
    ''' submenu from it and removes entries from it.
    ''' </summary>
    Public FullscreenedWindows As New ArrayList

    ''' <summary>
    ''' Matches the Win32 RECT layout in screen coordinates, so width is Right - Left and height is
    ''' Bottom - Top.
    ''' </summary>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    ''' <summary>
    ''' The Win32 window style bits that Fullscreen and Form1's restore handler set.
    ''' </summary>
    Public Enum WindowStyles
        WS_OVERLAPPEDWINDOW = &HCF0000
        WS_VISIBLE = &H10000000
    End Enum
    Public Function SetWindowLongPtr(ByVal hWnd As IntPtr, _
                                 ByVal nIndex As Integer, _
                                 ByVal dwNewLong As IntPtr) As IntPtr
        ' IntPtr.Size is 8 only in a 64-bit process; otherwise the value is cut to 32 bits and
        ' passed to SetWindowLong.
        If IntPtr.Size = 8 Then
            Return SetWindowLongPtr64(hWnd, nIndex, dwNewLong)
            'This is kind of a goofy-hack, but since it
            'lets us use the syntax SetWindowLongPtr(..),
            'and it's straight-forward,
            'I'm going with it.
        Else
            Return New IntPtr(SetWindowLong32(hWnd, nIndex, dwNewLong.ToInt32()))
        End If
    End Function
    Public Function GetAllWindows() As Array

        Return Nothing
    End Function
    Public Sub Fullscreen(ByVal pID As String, Optional ByVal MaximizeAllWindows As Boolean = False)

        Dim scanProcess As Process
        ' pID arrives as a string and is converted to the Integer that GetProcessById needs.
        scanProcess = Process.GetProcessById(pID)
        Dim GWL_STYLE As Integer
        GWL_STYLE = -16
        Dim hWnd As IntPtr
        hWnd = scanProcess.MainWindowHandle
        Dim originalStyle As WindowStyles
        originalStyle = CType(GetWindowLong(hWnd, GWL_STYLE), WindowStyles)

        'Get current window size and save it.

        Dim originalSizePos As New RECT
        GetWindowRect(hWnd, originalSizePos)
        ' For a rectangle with Left 100, Top 50, Right 1380 and Bottom 770, this saves height 720,
        ' width 1280, posx 100 and posy 50.
        SaveSetting("Fullscreenit", "temp" & pID, "height", originalSizePos.Bottom - originalSizePos.Top)
        SaveSetting("Fullscreenit", "temp" & pID, "width", originalSizePos.Right - originalSizePos.Left)
        SaveSetting("Fullscreenit", "temp" & pID, "posx", originalSizePos.Left)
        SaveSetting("Fullscreenit", "temp" & pID, "posy", originalSizePos.Top)

        Dim newStyle As WindowStyles
        ' With WS_VISIBLE as the only style bit, the window loses its caption, border and sizing
        ' frame.
        newStyle = WindowStyles.WS_VISIBLE
        SetWindowLongPtr(hWnd, GWL_STYLE, newStyle)
        ' Covers the primary screen from its top-left corner, for example 1920 by 1080.
        MoveWindow(hWnd, 0, 0, Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height, True)

        'Now save the window state.

        Dim alreadyExists As Boolean = False
        ' Scans the whole list so a window fullscreened again still shows only once under Restore
        ' Window.
        If FullscreenedWindows.Count > 0 Then
            Dim x As Integer
            For x = 0 To FullscreenedWindows.Count - 1
                If FullscreenedWindows.Item(x) = pID Then
                    alreadyExists = True
                End If
            Next
        End If
        If alreadyExists = False Then
            FullscreenedWindows.Add(pID)
        End If
    End Sub

    <DllImport("user32.dll")> _
    Private Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer

    End Function
    Private Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As Integer

    End Function

End Module
