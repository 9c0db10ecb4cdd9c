Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Opens Form1 as the program does and reaches its tray icon and controls the way a user's
''' presses and clicks would.
''' </summary>
Public Module TestSupport
    Public Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Function OpenForm() As Form1
        ' Windows always has the Run key; Mono's registry has it once it is made.
        Registry.CurrentUser.CreateSubKey(RunKey).Close()
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    Sub CloseForm(form As Form1)
        TrayIcon(form).Dispose()
        form.Dispose()
    End Sub

    Function TrayIcon(form As Form1) As NotifyIcon
        Return GetType(Form1).GetField("FullScreenItIcon", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    ''' <summary>Raises an event as the component itself does, through its own On... method.</summary>
    Sub Raise(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Sub ClickLink(link As LinkLabel)
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    ''' <summary>A mouse press on the tray icon; returns the menu it then holds.</summary>
    Function PressTray(form As Form1) As ContextMenuStrip
        Raise(TrayIcon(form), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Return TrayIcon(form).ContextMenuStrip
    End Function

    Function MenuItem(menu As ContextMenuStrip, text As String) As ToolStripMenuItem
        Return menu.Items.Cast(Of ToolStripMenuItem)().Single(Function(item) item.Text = text)
    End Function

    Function Tags(item As ToolStripMenuItem) As List(Of String)
        Return item.DropDownItems.Cast(Of ToolStripItem)().Select(Function(entry) CStr(entry.Tag)).ToList()
    End Function

    Function RunValue() As Object
        Using key = Registry.CurrentUser.OpenSubKey(RunKey)
            Return key.GetValue("Fullscreenit")
        End Using
    End Function
End Module

''' <summary>Each test gets a freshly loaded Form1, with Run On Startup saved as on.</summary>
Public MustInherit Class FormFixture
    Protected form As Form1

    <SetUp> Public Sub OpenFreshForm()
        SaveSetting("Fullscreenit", "options", "RunOnStartUp", 1)
        FullscreenedWindows.Clear()
        form = OpenForm()
    End Sub

    <TearDown> Public Sub CloseFreshForm()
        CloseForm(form)
    End Sub
End Class
