Imports Microsoft.Win32

' The start, the DSN list, the password gate, the last messages and the About box
Public Class StartTests

    ''' <summary>
    ''' A settings file must restore every box and leave the status Idle without raising any dialog.
    ''' </summary>
    <Fact> Sub StartReadsSavedSettingsBackIntoTheForm()
        Dim csv = NewFolder() & "/in.csv"
        Dim f = Start(Settings(csv, "INSERT INTO t VALUES ('{1}')"))
        ' The caption gains the version once loading ends, and Start waits for exactly this
        ' change.
        Assert.Equal("CSV2ODBC v" & GetType(Form1).Assembly.GetName().Version.ToString, f.Text)
        Assert.Empty(Dialogs)
        Assert.Equal("Idle", f.lblStatus.Text)
        Assert.Equal("csv2odbc", f.cboDSNList.SelectedItem)
        Assert.Equal("csv2odbc", f.txtUserID.Text)
        Assert.Equal(csv, f.lblCSVFile.Text)
        Assert.Equal("INSERT INTO t VALUES ('{1}')", f.txtSQL.Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' Given Nothing, Start deletes any settings file, so this is the first-run path, which must
    ''' raise exactly one dialog.
    ''' </summary>
    <Fact> Sub StartWithoutSettingsSaysNotConfigured()
        Dim f = Start(Nothing)
        Assert.Contains("will not function until it is properly configured", Dialogs.Single())
        Assert.Equal("Not Configured", f.lblStatus.Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' One user DSN and one system DSN are added under the key listing ODBC data sources, and both
    ''' must appear in the list. The Finally block removes them even if an assertion fails.
    ''' </summary>
    <Fact> Sub DsnListHoldsUserAndSystemDsns()
        Const key = "Software\ODBC\ODBC.INI\ODBC Data Sources"
        Registry.CurrentUser.CreateSubKey(key).SetValue("TestUserDsn", "Driver A")
        Registry.LocalMachine.CreateSubKey(key).SetValue("TestSystemDsn", "Driver B")
        Try
            Dim f = Start(Nothing)
            Assert.Contains("TestUserDsn", f.cboDSNList.Items.Cast(Of String))
            Assert.Contains("TestSystemDsn", f.cboDSNList.Items.Cast(Of String))
            f.Close()
        Finally
            Registry.CurrentUser.OpenSubKey(key, True).DeleteValue("TestUserDsn")
            Registry.LocalMachine.OpenSubKey(key, True).DeleteValue("TestSystemDsn")
        End Try
        ' The user DSNs are copied out as name/value pairs before the whole user key is deleted,
        ' so the Finally block can rebuild them.
        Dim userDsns = Registry.CurrentUser.OpenSubKey(key).GetValueNames().ToDictionary(Function(n) n, Function(n) Registry.CurrentUser.OpenSubKey(key).GetValue(n))
        Registry.CurrentUser.DeleteSubKeyTree(key)   ' no user DSN was ever added
        Try
            ' With no user key at all, loading must still succeed and still list csv2odbc.
            Dim g = Start(Nothing)
            Assert.Contains("csv2odbc", g.cboDSNList.Items.Cast(Of String))
            g.Close()
        Finally
            Dim restored = Registry.CurrentUser.CreateSubKey(key)
            For Each d In userDsns : restored.SetValue(d.Key, d.Value) : Next
        End Try
    End Sub

    ''' <summary>
    ''' A wrong answer to the password prompt leaves the boxes locked. The answer lost unlocks all
    ''' three and sets the status to Configuration.
    ''' </summary>
    <Fact> Sub ConfigureOpensTheBoxesOnlyForThePassword()
        Dim f = Start(Nothing)
        Answering("wrong", Sub() f.ConfigureToolStripMenuItem.PerformClick())
        Assert.False(f.GroupBox2.Enabled)
        Answering("lost", Sub() f.ConfigureToolStripMenuItem.PerformClick())
        Assert.True(f.GroupBox1.Enabled And f.GroupBox2.Enabled And f.GroupBox3.Enabled)
        Assert.Equal("Configuration", f.lblStatus.Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' Two rows after the header give two successes. Clicking the count opens an InfoWindow holding
    ''' the last log line, which is the second row's insert.
    ''' </summary>
    <Fact> Sub SuccessfulNumberShowsTheLastSuccessLogLine()
        Db("DROP TABLE IF EXISTS notes") : Db("CREATE TABLE notes(note text)")
        Dim csv = NewFolder() & "/in.csv"
        Dim f = Start(Settings(csv, "INSERT INTO notes VALUES ('{1}')"))
        f.StartNowToolStripMenuItem.PerformClick()
        Drop(csv, "note" & vbLf & "first" & vbLf & "second" & vbLf)
        Assert.True(WaitFor(Function() f.lblSuccessful.Text = "2"))
        f.lblSuccessful.PerformClick()
        Dim w = Application.OpenForms.OfType(Of InfoWindow).Single()
        Assert.Equal("Last Success Message", w.Text)
        Assert.EndsWith("Successful: INSERT INTO notes VALUES ('second')", w.txtMsg.Text)
        Assert.Equal(Log(f).Last(), w.txtMsg.Text)
        w.Close() : f.Close()
    End Sub

    ''' <summary>
    ''' A dialog without a msgbox_text field is recorded as all its control texts joined, so the
    ''' caption and the version are both found in that one string.
    ''' </summary>
    <Fact> Sub AboutBoxShowsTheVersion()
        Dim f = Start(Nothing)
        Answering("OK", Sub() f.AboutToolStripMenuItem.PerformClick())
        Assert.Contains("Version " & GetType(Form1).Assembly.GetName().Version.ToString, Dialogs.Last())
        Assert.Contains("About CSV2ODBC", Dialogs.Last())
        f.Close()
    End Sub

End Class
