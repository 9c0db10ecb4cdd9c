''' <summary>
''' Drives a freshly opened Form1 the way a user's ticks, link clicks and tray presses would.
''' FormFixture saves Run On Startup as 1 and empties FullscreenedWindows before each test, so every
''' test starts with startup on and no fullscreened ids.
''' </summary>
<TestFixture> Public Class InstructionWindowTests
    Inherits FormFixture

    <Test> Public Sub StartShowsTheQuickInstructions()
        Assert.That(form.txtInfo.Text, Does.StartWith("Quick Instructions:").And.Contains("- Repeat to cancel fullscreen"))
    End Sub

    ''' <summary>
    ''' The first tick shows 19, so the count starts at 20 and drops one per tick; the twentieth
    ''' tick reaches 0, where the form hides and the timer stops.
    ''' </summary>
    <Test> Public Sub CountdownLabelsEachTickAndHidesTheFormAtZero()
        Raise(form.timerLoad, "OnTick", EventArgs.Empty)
        Assert.That(form.lblCountdown.Text, Iz.EqualTo("Minimizing to System Tray in 19 seconds"))
        Assert.That(form.Visible, Iz.True)
        For tick = 2 To 20
            Raise(form.timerLoad, "OnTick", EventArgs.Empty)
        Next
        Assert.That(form.lblCountdown.Text, Iz.EqualTo("Minimizing to System Tray in 0 seconds"))
        Assert.That(form.Visible, Iz.False)
        Assert.That(form.timerLoad.Enabled, Iz.False)
    End Sub

    ''' <summary>
    ''' The link hides the form and stops the timer without any tick, so CountDown keeps its
    ''' starting 20.
    ''' </summary>
    <Test> Public Sub MinimizeNowHidesTheFormAtOnce()
        ClickLink(form.lblminimizenow)
        Assert.That(form.Visible, Iz.False)
        Assert.That(form.timerLoad.Enabled, Iz.False)
        Assert.That(form.CountDown, Iz.EqualTo(20))
    End Sub
End Class

<TestFixture> Public Class TrayMenuTests
    Inherits FormFixture

    ''' <summary>
    ''' The menu reflects state at press time: an id in FullscreenedWindows lists under Restore, and
    ''' after clearing, the next press builds a new menu whose Restore list is empty.
    ''' </summary>
    <Test> Public Sub EachPressRebuildsTheMenuFromTheRunningProcesses()
        Dim id = CStr(Process.GetCurrentProcess().Id)
        FullscreenedWindows.Add(id)
        Dim first = PressTray(form)
        Assert.That(Tags(MenuItem(first, "Restore Window")), Iz.EqualTo({id}))
        FullscreenedWindows.Clear()
        Dim menu = PressTray(form)
        Assert.That(menu, Iz.Not.SameAs(first))
        Assert.That(menu.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text),
                    Iz.EqualTo({"Fullscreen Window", "Restore Window", "Run On Startup", "&Exit"}))
        Assert.That(Tags(MenuItem(menu, "Fullscreen Window")), Does.Contain(id))
        Assert.That(Tags(MenuItem(menu, "Restore Window")), Iz.Empty)
        Assert.That(MenuItem(menu, "Run On Startup").Checked, Iz.True)
    End Sub

    <Test> Public Sub StartedFromAnotherFolderAsAtLogonTheTrayIconStillLoads()
        Dim folder = Environment.CurrentDirectory
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Try
            Dim atLogon = OpenForm()
            Assert.That(TrayIcon(atLogon).Icon, Iz.Not.Null)
            CloseForm(atLogon)
        Finally
            Environment.CurrentDirectory = folder
        End Try
    End Sub

    ''' <summary>
    ''' Setup saved 1, so the Run value starts set; 5 counts as off on the next press, which resets
    ''' the field to 0 and deletes the value.
    ''' </summary>
    <Test> Public Sub AnyRunOnStartUpOtherThanOneIsOffAndDropsTheRunValue()
        Assert.That(RunValue(), Iz.EqualTo(Application.StartupPath & "\fullscreenit.exe"))
        form.RunOnStartUp = 5
        Assert.That(MenuItem(PressTray(form), "Run On Startup").Checked, Iz.False)
        Assert.That(form.RunOnStartUp, Iz.EqualTo(0))
        Assert.That(RunValue(), Iz.Null)
    End Sub
End Class

<TestFixture> Public Class RunOnStartupTests
    Inherits FormFixture

    ''' <summary>
    ''' With the machine key absent (False stops the delete from throwing) and the user's value
    ''' removed, one press still checks the item and writes the Run value.
    ''' </summary>
    <Test> Public Sub RunOnStartupRegistersAUserWhoCannotWriteTheMachineRunKey()
        ' A user without machine rights can't write the machine-wide key; here it is absent.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(RunKey, False)
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey, True).DeleteValue("Fullscreenit")
        Assert.That(MenuItem(PressTray(form), "Run On Startup").Checked, Iz.True)
        Assert.That(RunValue(), Iz.EqualTo(Application.StartupPath & "\fullscreenit.exe"))
    End Sub

    ''' <summary>
    ''' A click flips the item and saves the setting at once, but the Run value only follows on the
    ''' next press; a reloaded form reads the saved 0.
    ''' </summary>
    <Test> Public Sub ClickFlipsSavesAndTheNextPressSyncsTheRunKey()
        Dim item = MenuItem(PressTray(form), "Run On Startup")
        item.PerformClick()
        Assert.That(item.Checked, Iz.False)
        Assert.That(GetSetting("Fullscreenit", "options", "RunOnStartUp"), Iz.EqualTo("0"))
        Assert.That(RunValue(), Iz.Not.Null)
        PressTray(form)
        Assert.That(RunValue(), Iz.Null)

        Dim reloaded = OpenForm()
        Assert.That(reloaded.RunOnStartUp, Iz.EqualTo(0))
        CloseForm(reloaded)

        item = MenuItem(PressTray(form), "Run On Startup")
        item.PerformClick()
        Assert.That(item.Checked, Iz.True)
        Assert.That(GetSetting("Fullscreenit", "options", "RunOnStartUp"), Iz.EqualTo("1"))
        PressTray(form)
        Assert.That(RunValue(), Iz.EqualTo(Application.StartupPath & "\fullscreenit.exe"))
    End Sub
End Class
