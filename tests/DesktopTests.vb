' The option toggles, the tray, exit, launch at login and the help file
Public Class DesktopTests

    ''' <summary>
    ''' Turns all three toggles on, then starts a second form from the settings file left after the
    ''' first one closes, so the checks read back what was saved.
    ''' </summary>
    <Fact> Sub OptionTogglesAreSavedAndHonouredAtTheNextStart()
        Dim f = Start(Settings(NewFolder() & "/o.csv", "INSERT INTO t VALUES ('{1}')"))
        f.MinimizeWhenLaunchedToolStripMenuItem.PerformClick()
        f.AutoStartToolStripMenuItem.PerformClick()
        f.ShowStatusOnEachWritebackToolStripMenuItem.PerformClick()
        f.Close()
        Dim g = Start(IO.File.ReadAllText(Member(f, "AppPath") & "CSV2ODBC_Settings.xml"))
        Assert.True(g.MinimizeWhenLaunchedToolStripMenuItem.Checked And g.AutoStartToolStripMenuItem.Checked And g.ShowStatusOnEachWritebackToolStripMenuItem.Checked)
        Assert.Equal("Active", g.lblStatus.Text)
        Assert.False(g.Visible)
        Assert.True(g.trayIcon.Visible)
        g.trayIcon.Visible = False   ' Mono hangs unloading the tests when a docked tray icon is disposed
        g.Close()
    End Sub

    ''' <summary>
    ''' The cycle runs twice, so a restored form must be able to hide into the tray again.
    ''' </summary>
    <Fact> Sub MinimizingHidesIntoTheTrayAndRightClickRestores()
        Dim f = Start(Settings(NewFolder() & "/m.csv", "INSERT INTO t VALUES ('{1}')"))
        For Each round In {1, 2}
            f.WindowState = FormWindowState.Minimized
            Assert.True(WaitFor(Function() Not f.Visible AndAlso f.trayIcon.Visible))
            ' The tray click handler is private, so it is invoked by reflection with a
            ' right-button event. WaitFor pumps messages until the form and the icon swap
            ' visibility.
            GetType(Form1).GetMethod("trayIcon_MouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.trayIcon, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
            Assert.True(WaitFor(Function() f.Visible AndAlso f.WindowState = FormWindowState.Normal AndAlso Not f.trayIcon.Visible))
        Next
        f.Close()
    End Sub

    <Fact> Sub ExitEndsTheProgramAndSavesTheSettings()
        Dim f = Start(Settings(NewFolder() & "/x.csv", "INSERT INTO t VALUES ('{1}')"))
        ' The start file has no AutoStart element, so finding it as True shows that exiting wrote
        ' the settings.
        f.AutoStartToolStripMenuItem.PerformClick()
        f.ExitToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Contains("<AutoStart>True</AutoStart>", IO.File.ReadAllText(Member(f, "AppPath") & "CSV2ODBC_Settings.xml"))
    End Sub

    <Fact> Sub LaunchAtLoginWritesAndDeletesTheStartupShortcut()
        ' The first click must create the shortcut in the user's Startup folder and the second
        ' must remove it.
        Dim lnk = My.Computer.FileSystem.SpecialDirectories.Programs & "/Startup/CSV2ODBC.lnk"
        Dim f = Start(Nothing)
        f.LaunchWhenWindowsStartsToolStripMenuItem.PerformClick()
        ' Save writes each field as a "name=value" line, so the target is matched as text.
        Assert.Contains("Path=" & Member(f, "AppPath") & "CSV2ODBC.exe", IO.File.ReadAllText(lnk))
        f.LaunchWhenWindowsStartsToolStripMenuItem.PerformClick()
        Assert.False(IO.File.Exists(lnk))
        f.Close()
    End Sub

    <Fact> Sub HelpFileShipsBesideTheExeAndWithoutItHelpSaysSo()
        ' CodeBase is a URI, so its local path gives the folder the help file ships in.
        Dim exeFolder = IO.Path.GetDirectoryName(New Uri(GetType(Form1).Assembly.CodeBase).LocalPath)
        Assert.True(IO.File.Exists(IO.Path.Combine(exeFolder, "CSV2ODBC_Help.mht")))
        Dim f = Start(Nothing)   ' the tests run a shadow copy of the exe, without the help file beside it
        Answering("OK", Sub() f.ViewHelpFileToolStripMenuItem.PerformClick())
        Assert.Equal("Help file not found.", Dialogs.Last())
        f.Close()
    End Sub

End Class
