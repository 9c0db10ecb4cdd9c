' Checks the Fullscreen and Restore menu entries for this process by reading window 0's style and
' rectangle back through user32, using a known starting rectangle so saved and restored values can
' be compared exactly.
Imports System.Runtime.InteropServices

''' <summary>
''' Under Mono every process's main window handle is 0, so Fullscreen and Restore work on
''' window 0 of the user32 stand-in, read back here through the same library.
''' </summary>
<TestFixture> Public Class WindowTests
    Inherits FormFixture

    <DllImport("user32")> Private Shared Function GetWindowLong(hWnd As IntPtr, nIndex As Integer) As Integer
    End Function
    <DllImport("user32")> Private Shared Function GetWindowRect(hWnd As IntPtr, ByRef rect As RECT) As Integer
    End Function

    Private id As String = CStr(Process.GetCurrentProcess().Id)

    ''' <summary>
    ''' Puts the window at 100,50 with size 1280x720 before clicking the entry tagged with this
    ''' process's id, giving known numbers to save.
    ''' </summary>
    Private Sub FullscreenFromTheMenu()
        MoveWindow(IntPtr.Zero, 100, 50, 1280, 720, True)
        MenuItem(PressTray(form), "Fullscreen Window").DropDownItems.Cast(Of ToolStripItem)().First(Function(item) CStr(item.Tag) = id).PerformClick()
    End Sub

    Private Function WindowRect() As Integer()
        Dim rect As New RECT
        GetWindowRect(IntPtr.Zero, rect)
        Return {rect.Left, rect.Top, rect.Right, rect.Bottom}
    End Function

    ''' <summary>
    ''' The saved keys hold that rectangle as height 720, width 1280, posx 100, posy 50; a second
    ''' fullscreen of the same id leaves it listed once.
    ''' </summary>
    <Test> Public Sub FullscreenSavesTheRectangleDropsTheFrameAndCoversTheScreen()
        FullscreenFromTheMenu()
        Assert.That({"height", "width", "posx", "posy"}.Select(Function(key) GetSetting("Fullscreenit", "temp" & id, key)),
                    Iz.EqualTo({"720", "1280", "100", "50"}))
        Assert.That(GetWindowLong(IntPtr.Zero, -16), Iz.EqualTo(CInt(WindowStyles.WS_VISIBLE)))
        Assert.That(WindowRect(), Iz.EqualTo({0, 0, Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height}))
        FullscreenFromTheMenu()
        Assert.That(FullscreenedWindows, Iz.EqualTo({id}))
    End Sub

    ''' <summary>
    ''' Restore puts back 100,50 with right 1380 (100+1280) and bottom 770 (50+720), and removes
    ''' only this id, keeping the other process's.
    ''' </summary>
    <Test> Public Sub RestoreGivesTheFrameBackMovesBackAndForgetsOnlyThatId()
        Dim other = CStr(Process.GetProcesses().First(Function(p) CStr(p.Id) <> id).Id)
        FullscreenedWindows.Add(other)
        FullscreenFromTheMenu()
        MenuItem(PressTray(form), "Restore Window").DropDownItems.Cast(Of ToolStripItem)().First(Function(item) CStr(item.Tag) = id).PerformClick()
        Assert.That(GetWindowLong(IntPtr.Zero, -16), Iz.EqualTo(CInt(WindowStyles.WS_OVERLAPPEDWINDOW Or WindowStyles.WS_VISIBLE)))
        Assert.That(WindowRect(), Iz.EqualTo({100, 50, 1380, 770}))
        Assert.That(FullscreenedWindows, Iz.EqualTo({other}))
    End Sub
End Class
