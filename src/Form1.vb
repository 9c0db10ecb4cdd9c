' Shows a short instruction screen, keeps the Windows Run entry in line with a saved option, and
' puts an icon in the tray whose menu drives everything else. Each mouse press on the tray icon
' rebuilds the menu. The menu lists every process that has a titled main window under Fullscreen
' Window, and every id in the shared FullscreenedWindows list under Restore Window, with the
' process id kept in each item's Tag. Fullscreen in Module1 saves the window's old rectangle in
' settings under the section "temp" plus the id, and restoring reads those same keys back. A
' one-second timer hides the form when its countdown reaches zero.
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' Counts down once per timerLoad tick (1000 ms), so the form hides after about 20 seconds.
    ''' </summary>
    Public CountDown As Integer = 20
    ''' <summary>
    ''' A value of 1 means the app is registered in the Run key; PopulateMenu turns any other value
    ''' into 0.
    ''' </summary>
    Public RunOnStartUp As Integer = 1
    Private Showframe As Integer = 0
    Private Const WM_GETTEXT = &HD
    Public WM_SYSCOMMAND As Integer = &H112
    Public SC_MAXIMIZE As Integer = &HF030
    Private FullScreenItIcon As New NotifyIcon

    Public Declare Auto Function SendMessage Lib "user32.dll" _
   Alias "SendMessage" (ByVal hWnd As IntPtr, _
                          ByVal msg As Integer, _
                          ByVal wParam As IntPtr, _
                          ByVal lParam As IntPtr) As IntPtr

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindowEx(ByVal parentHandle As IntPtr, ByVal childAfter As IntPtr, ByVal lclassName As String, ByVal windowTitle As String) As IntPtr
    End Function

    Public Declare Auto Function FindWindow Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Fullscreen("ffxivgame", False)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure here, such as a missing setting, icon file or registry access, skips to the
        ' next statement so loading goes on.
        On Error Resume Next
        txtInfo.Text = "Quick Instructions:" & vbNewLine
        txtInfo.Text &= vbNewLine
        txtInfo.Text &= "- Set game to Windowed Mode using your games configuration" & vbNewLine & vbNewLine
        txtInfo.Text &= "- Right-click Fullscreen It! in the System Tray, select the game window" & vbNewLine & vbNewLine
        txtInfo.Text &= "- Repeat to cancel fullscreen" & vbNewLine & vbNewLine
        txtInfo.Text &= "- You can Fullscreen any window, however, results may vary." & vbNewLine & vbNewLine
        txtInfo.Text &= "- Fullscreen It! works best on windows set to the same size size as your monitor's resolution (ie, 1920x1080)" & vbNewLine & vbNewLine
        txtInfo.Text &= vbNewLine

        ' Read from the Visual Basic settings store under app "Fullscreenit", section "Options",
        ' which menuOptions_Click writes.
        RunOnStartUp = GetSetting("Fullscreenit", "Options", "RunOnStartUp")
        Dim runAppAs As String = Application.StartupPath + "\fullscreenit.exe"

        ' The Run entry is rewritten or removed on every launch to match the option; DeleteValue
        ' with False does not throw when the value is absent.
        If RunOnStartUp = 1 Then
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            key.SetValue("Fullscreenit", runAppAs)
            key.Close()
        Else
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            key.DeleteValue("Fullscreenit", False)
            key.Close()
        End If


        ' The icon is found beside the executable, whatever the working directory is.
        FullScreenItIcon.Icon = New System.Drawing.Icon(Application.StartupPath + "\images\icon.ico")
        FullScreenItIcon.Visible = True
        FullScreenItIcon.Text = "Fullscreen It!"


        ' Rebuilding on MouseDown means the menu opening right after shows the windows open at
        ' that moment.
        AddHandler FullScreenItIcon.MouseDown, AddressOf FullScreenItIcon_MouseDown
        PopulateMenu()
    End Sub

    Sub FullScreenItIcon_MouseDown(sender As Object, e As EventArgs)

        PopulateMenu()

    End Sub

    ''' <summary>
    ''' Builds a new ContextMenuStrip on each call and assigns it to the tray icon in place of the
    ''' previous one, which it disposes.
    ''' </summary>
    Sub PopulateMenu()
        On Error Resume Next

        Dim menuExit As System.Windows.Forms.ToolStripMenuItem
        Dim contextMenu As ContextMenuStrip
        contextMenu = New System.Windows.Forms.ContextMenuStrip()
        AddHandler contextMenu.Click, AddressOf menuFullscreen_Click
        Dim menuOptions As System.Windows.Forms.ToolStripMenuItem
        Dim menuFullscreen As System.Windows.Forms.ToolStripMenuItem
        Dim menuRestore As System.Windows.Forms.ToolStripMenuItem
        menuFullscreen = contextMenu.Items.Add("Fullscreen Window")
        menuRestore = contextMenu.Items.Add("Restore Window")
        menuOptions = contextMenu.Items.Add("Run On Startup")
        Dim pItems() As Process = Process.GetProcesses()

        If pItems.Length > 0 Then
            Dim i As Integer
            For i = 0 To pItems.Length - 1

                ' Titles made only of spaces are skipped, so only processes with a visible
                ' main-window title are offered.
                If Len(Replace(pItems(i).MainWindowTitle, " ", "")) > 0 Then
                    Dim pItem As ToolStripItem
                    pItem = menuFullscreen.DropDownItems.Add(pItems(i).MainWindowTitle)
                    ' The process id in the Tag is what Fullscreen uses to find the window again.
                    pItem.Tag = pItems(i).Id
                    AddHandler pItem.Click, AddressOf menuWindows_DropDownItemClicked

                End If

            Next
        End If

        Dim X As Integer
        ' FullscreenedWindows is zero-based, so the 1-to-Count loop reads index X - 1.
        For X = 1 To FullscreenedWindows.Count
            Dim scanProcess As Process = Nothing
            scanProcess = Process.GetProcessById(FullscreenedWindows.Item(X - 1))
            Dim pItem As ToolStripItem = Nothing
            pItem = menuRestore.DropDownItems.Add(scanProcess.MainWindowTitle)
            ' The stored id also names the settings section holding this window's saved position.
            pItem.Tag = FullscreenedWindows.Item(X - 1)
            AddHandler pItem.Click, AddressOf menuRestore_DropDownItemClicked
        Next

        Dim runAppAs As String = Application.StartupPath + "\fullscreenit.exe"

        ' Same Run-key sync as in Load, and it also sets the check mark; on the off path the flag
        ' is normalized to 0.
        If RunOnStartUp = 1 Then
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            key.SetValue("Fullscreenit", runAppAs)
            key.Close()
            menuOptions.Checked = True
        Else
            Dim key As RegistryKey
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            key.DeleteValue("Fullscreenit", False)
            key.Close()
            menuOptions.Checked = False
            RunOnStartUp = 0
        End If
        AddHandler menuOptions.Click, AddressOf menuOptions_Click
        menuExit = contextMenu.Items.Add("&Exit")

        AddHandler menuExit.Click, AddressOf menuExit_Click

        If FullScreenItIcon.ContextMenuStrip IsNot Nothing Then FullScreenItIcon.ContextMenuStrip.Dispose()
        FullScreenItIcon.ContextMenuStrip = contextMenu


    End Sub

    ''' <summary>
    ''' Only flips and saves the flag; the Run key itself changes the next time PopulateMenu runs,
    ''' which is the next mouse press on the tray icon.
    ''' </summary>
    Sub menuOptions_Click(sender As Object, e As EventArgs)
        If RunOnStartUp = 1 Then
            DirectCast(sender, ToolStripMenuItem).Checked = False
            SaveSetting("Fullscreenit", "options", "RunOnStartUp", 0)
            RunOnStartUp = 0
        Else
            DirectCast(sender, ToolStripMenuItem).Checked = True
            SaveSetting("Fullscreenit", "options", "RunOnStartUp", 1)
            RunOnStartUp = 1
        End If

        DirectCast(sender, ToolStripMenuItem).Tag = 0
    End Sub

    ''' <summary>
    ''' End stops the process at once, without closing forms or raising their closing events, so
    ''' the tray icon is disposed first; left to its finalizer, it hangs or crashes the exit under Mono.
    ''' </summary>
    Sub menuExit_Click(sender As Object, e As EventArgs)
        FullScreenItIcon.Dispose()
        End

    End Sub

    ''' <summary>
    ''' Gives the window an overlapped-window style plus visible, then moves it back to the
    ''' rectangle Fullscreen saved for this id.
    ''' </summary>
    Sub menuRestore_DropDownItemClicked(ByVal sender As System.Object, ByVal e As EventArgs)
        'And Restore the positions.  This isn't pretty, but makes restoring easy.

        Dim scanProcess As Process
        scanProcess = Process.GetProcessById(DirectCast(sender, ToolStripMenuItem).Tag)
        Dim newStyle As WindowStyles
        newStyle = WindowStyles.WS_OVERLAPPEDWINDOW Or WindowStyles.WS_VISIBLE
        Dim GWL_STYLE As Integer
        GWL_STYLE = -16
        Dim hWnd As IntPtr
        hWnd = scanProcess.MainWindowHandle
        SetWindowLongPtr(hWnd, GWL_STYLE, newStyle)
        ' GetSetting returns strings, which are converted to Integer here; for example saved posx
        ' 100, posy 50, width 1280, height 720 gives MoveWindow(hWnd, 100, 50, 1280, 720).
        MoveWindow(hWnd, GetSetting("Fullscreenit", "temp" & DirectCast(sender, ToolStripMenuItem).Tag, "posx"), GetSetting("Fullscreenit", "temp" & DirectCast(sender, ToolStripMenuItem).Tag, "posy"), GetSetting("Fullscreenit", "temp" & DirectCast(sender, ToolStripMenuItem).Tag, "width"), GetSetting("Fullscreenit", "temp" & DirectCast(sender, ToolStripMenuItem).Tag, "height"), True)

        'Now, remove this from the fullscreenedWindows collection.
        If FullscreenedWindows.Count > 0 Then
            Dim x As Integer
            ' Removes only the first match; Fullscreen never adds an id twice, so each id has at
            ' most one entry.
            For x = 1 To FullscreenedWindows.Count
                If FullscreenedWindows.Item(x - 1) = DirectCast(sender, ToolStripMenuItem).Tag Then
                    FullscreenedWindows.RemoveAt(x - 1)
                    Exit For
                End If
            Next
        End If


    End Sub

    Sub menuWindows_DropDownItemClicked(ByVal sender As System.Object, ByVal e As EventArgs)

        ' The Integer Tag is converted to the String parameter of Fullscreen.
        Fullscreen(DirectCast(sender, ToolStripMenuItem).Tag)

    End Sub

    Sub menuFullscreen_Click(sender As Object, e As EventArgs)


    End Sub

    Sub CheckFullscreens()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Fullscreen("Wow")
    End Sub

    Private Sub lbl12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Fullscreen("ffxigame")
    End Sub

    ''' <summary>
    ''' Runs every 1500 ms, as timerPopulateMenu is set up in the designer.
    ''' </summary>
    Private Sub timerPopulateMenu_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerPopulateMenu.Tick
        CheckFullscreens()

    End Sub

    Private Sub timerLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerLoad.Tick
        ' The label shows the value after the decrement, so the first tick reads 19 seconds.
        lblCountdown.Text = "Minimizing to System Tray in " & CountDown - 1 & " seconds"
        CountDown -= 1
        ' Disabling the timer at zero stops the countdown from going negative and keeps it from
        ' hiding the form again.
        If CountDown = 0 Then
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
            Me.Visible = False
            timerLoad.Enabled = False

        End If
    End Sub

    Private Sub linkRENVIREN_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkRENVIREN.LinkClicked
        Process.Start("http://www.gamehub.example")
    End Sub

    ''' <summary>
    ''' Hides the form at once, the same way the countdown does when it ends.
    ''' </summary>
    Private Sub lblminimizenow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblminimizenow.LinkClicked
        timerLoad.Enabled = False
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Visible = False
        timerLoad.Enabled = False
    End Sub
End Class
