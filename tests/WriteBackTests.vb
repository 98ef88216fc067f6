' Saving the settings, watching, writing the rows back and stopping
Public Class WriteBackTests

    ' Fills the boxes as a user does after Setup > Configure
    Sub Configure(ByVal f As Form1, ByVal csv As String, ByVal pwd As String)
        ' Unlocks the boxes by answering lost, then fills them directly. The recorded dialogs are
        ' then cleared, so a test sees only the dialogs raised after this point.
        Answering("lost", Sub() f.ConfigureToolStripMenuItem.PerformClick())
        f.cboDSNList.SelectedItem = "csv2odbc" : f.txtUserID.Text = "csv2odbc" : f.txtPwd.Text = pwd
        f.lblCSVFile.Text = csv : f.txtSQL.Text = "INSERT INTO t VALUES ('{1}')"
        Dialogs.Clear()
    End Sub

    ''' <summary>
    ''' Saving must test the connection in one dialog, lock the boxes and return to Idle. The file
    ''' must not hold the password as plain text, yet a form started from it shows all five values.
    ''' </summary>
    <Fact> Sub SaveSettingsWritesThemTestsTheConnectionAndTheyLoadBack()
        Dim csv = NewFolder() & "/in.csv"
        Dim f = Start(Nothing)
        Configure(f, csv, "csv2odbc")
        Answering("OK", Sub() f.SaveSettingsToolStripMenuItem.PerformClick())
        Assert.Contains("Connection test to ODBC successful", Dialogs.Single())
        Assert.Equal("Idle", f.lblStatus.Text)
        Assert.False(f.GroupBox1.Enabled Or f.GroupBox2.Enabled Or f.GroupBox3.Enabled)
        Dim saved = IO.File.ReadAllText(Member(f, "AppPath") & "CSV2ODBC_Settings.xml")
        Assert.DoesNotContain("<Pwd>csv2odbc</Pwd>", saved)
        ' g loads the file Save wrote before f closes; Start clears Dialogs, so the empty check
        ' covers only g's load.
        Dim g = Start(saved)
        f.Close()
        Assert.Empty(Dialogs)
        Assert.Equal({"csv2odbc", "csv2odbc", "csv2odbc", csv, "INSERT INTO t VALUES ('{1}')"}, {g.cboDSNList.SelectedItem, g.txtUserID.Text, g.txtPwd.Text, g.lblCSVFile.Text, g.txtSQL.Text})
        g.Close()
    End Sub

    ''' <summary>
    ''' Three bad setups in turn: a wrong password and then a missing DSN, which both fail the
    ''' connection test, and then a folder that does not exist.
    ''' </summary>
    <Fact> Sub SaveSettingsSaysWhenTheConnectionOrTheFolderIsWrong()
        Dim f = Start(Nothing)
        Configure(f, NewFolder() & "/in.csv", "wrong;pw")
        Answering("OK", Sub() f.SaveSettingsToolStripMenuItem.PerformClick())
        Assert.Contains("Connection test to ODBC failed", Dialogs.Single())
        Assert.Equal("Not Configured", f.lblStatus.Text)
        Configure(f, NewFolder() & "/in.csv", "csv2odbc") : f.cboDSNList.SelectedItem = Nothing
        Answering("OK", Sub() f.SaveSettingsToolStripMenuItem.PerformClick())
        Assert.Contains("Connection test to ODBC failed", Dialogs.Single())
        ' The file is written even though the test failed, with the template stored as entered.
        Assert.Contains("<SQLCommand>INSERT INTO t VALUES ('{1}')</SQLCommand>", IO.File.ReadAllText(Member(f, "AppPath") & "CSV2ODBC_Settings.xml"))
        Configure(f, "/no/such/folder/in.csv", "csv2odbc")
        Answering("OK", Sub() f.SaveSettingsToolStripMenuItem.PerformClick())
        Assert.Contains("not all the settings are properly configured", Dialogs.Single())
        Assert.Equal("Not Configured", f.lblStatus.Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' Each dropped file is written row by row and then removed. The second drop uses LF line ends
    ''' and adds to the counts, so the transaction count goes from 2 to 3.
    ''' </summary>
    <Fact> Sub StartNowWritesTheRowsOfEachFileThatAppears()
        Db("DROP TABLE IF EXISTS people") : Db("CREATE TABLE people(name text, age int)")
        Dim csv = NewFolder() & "/people.csv"
        Dim f = Start(Settings(csv, "INSERT INTO people(name, age) VALUES ('{1}', {2})"))
        f.StartNowToolStripMenuItem.PerformClick()
        Assert.Equal("Active", f.lblStatus.Text)
        Assert.False(f.ConfigureToolStripMenuItem.Enabled Or f.SaveSettingsToolStripMenuItem.Enabled)
        Drop(csv, "name,age" & vbCrLf & "Ann,30" & vbCrLf & "Bob,41" & vbCrLf)
        ' Waiting for the file to be removed as well matters because the next Drop's Move would
        ' fail while a file still sits at that path.
        Assert.True(WaitFor(Function() f.lblSQLTransactions.Text = "2" AndAlso Not IO.File.Exists(csv)))
        Drop(csv, "name,age" & vbLf & "Cy,52" & vbLf)
        Assert.True(WaitFor(Function() f.lblSQLTransactions.Text = "3" AndAlso Not IO.File.Exists(csv)))
        ' Ordering by age fixes the aggregate as Ann30, Bob41, Cy52.
        Assert.Equal("Ann30 Bob41 Cy52", Db("SELECT string_agg(name || age, ' ' ORDER BY age) FROM people"))
        Assert.Equal({"3", "0"}, {f.lblSuccessful.Text, f.lblFailed.Text})
        Assert.Equal(3, Log(f).Count(Function(l) l.Contains(" - Successful: INSERT INTO people(name, age) VALUES (")))
        f.Close()
    End Sub

    ''' <summary>
    ''' When a file is already there, start-now asks about it: Yes processes it and No deletes it,
    ''' so only "processed" reaches the table.
    ''' </summary>
    <Fact> Sub StartNowAsksAboutAFileAlreadyThereAndRefusesWhenNotConfigured()
        Db("DROP TABLE IF EXISTS waiting") : Db("CREATE TABLE waiting(name text)")
        Dim csv = NewFolder() & "/w.csv"
        Dim f = Start(Settings(csv, "INSERT INTO waiting VALUES ('{1}')"))
        IO.File.WriteAllText(csv, "name" & vbLf & "processed" & vbLf)
        Answering("Yes", Sub() f.StartNowToolStripMenuItem.PerformClick())
        Assert.Contains("Do you wish to process this data (Yes) or delete it (No) ?", Dialogs.Last())
        ' Stop comes between rounds so that the next start-now finds the newly written file again.
        f.StopToolStripMenuItem.PerformClick()
        IO.File.WriteAllText(csv, "name" & vbLf & "deleted" & vbLf)
        Answering("No", Sub() f.StartNowToolStripMenuItem.PerformClick())
        Assert.False(IO.File.Exists(csv))
        Assert.Equal("processed", Db("SELECT string_agg(name, ' ') FROM waiting"))
        f.StopToolStripMenuItem.PerformClick()
        IO.File.WriteAllText(csv, "name" & vbLf & "gone" & vbLf)
        ' Once the question is showing, this timer deletes the file, so Yes is answered for a file
        ' that no longer exists. The form must still reach Active and log a failure naming the
        ' path.
        Using gone As New Timer With {.Interval = 10, .Enabled = True}   ' the file goes while the question is open
            AddHandler gone.Tick, Sub() If Application.OpenForms.Cast(Of Form).Any(Function(d) d.Modal) Then IO.File.Delete(csv)
            Answering("Yes", Sub() f.StartNowToolStripMenuItem.PerformClick())
        End Using
        Assert.Equal("Active", f.lblStatus.Text)
        Assert.Contains(Log(f), Function(l) l.Contains("Failed: " & csv & " :: "))
        f.Close()
        Dim g = Start(Nothing)
        Answering("OK", Sub() g.StartNowToolStripMenuItem.PerformClick())
        Assert.Contains("Cannot start. System is not configured.", Dialogs.Last())
        Assert.Equal("Not Configured", g.lblStatus.Text)
        g.Close()
    End Sub

    ''' <summary>
    ''' After a start and then a stop, a dropped file must stay untouched. Even a failed insert into
    ''' the missing table would raise the count, so WaitFor must time out after 3 seconds.
    ''' </summary>
    <Fact> Sub StopLeavesALaterFileAlone()
        Dim csv = NewFolder() & "/s.csv"
        Dim f = Start(Settings(csv, "INSERT INTO nowhere VALUES ('{1}')"))
        f.StartNowToolStripMenuItem.PerformClick()
        f.StopToolStripMenuItem.PerformClick()
        Assert.Equal("Idle", f.lblStatus.Text)
        Assert.True(f.ConfigureToolStripMenuItem.Enabled And f.SaveSettingsToolStripMenuItem.Enabled)
        Drop(csv, "a" & vbLf & "1" & vbLf)
        Assert.False(WaitFor(Function() f.lblSQLTransactions.Text <> "0" OrElse Not IO.File.Exists(csv), 3))
        f.Close()
    End Sub

    ''' <summary>
    ''' The first row's quoted field holds an apostrophe, doubled quotes, a comma and a non-ASCII
    ''' letter. The second row has an empty field, and the third gives text for the integer column.
    ''' </summary>
    <Fact> Sub RowsFillTheTemplateAndARefusedStatementCountsAsFailed()
        Db("DROP TABLE IF EXISTS quotes") : Db("CREATE TABLE quotes(name text, note text, n int)")
        Dim csv = NewFolder() & "/q.csv"
        Dim f = Start(Settings(csv, "INSERT INTO quotes VALUES ('{1}', '{2}', {3})"))
        f.StartNowToolStripMenuItem.PerformClick()
        Drop(csv, "name,note,n" & vbLf & "O'Brien,""said """"hi"""", Zoë"",1" & vbLf & "Ann,,2" & vbLf & "Bad,x,notanumber" & vbLf)
        Assert.True(WaitFor(Function() f.lblSQLTransactions.Text = "3" AndAlso Not IO.File.Exists(csv)))
        ' Ordering by n puts O'Brien first. Ann's note shows as empty: a null note would make the
        ' concatenation null, and string_agg would then drop that row.
        Assert.Equal("O'Brien|said ""hi"", Zoë|1 Ann||2", Db("SELECT string_agg(name || '|' || note || '|' || n, ' ' ORDER BY n) FROM quotes"))
        Assert.Equal({"2", "1"}, {f.lblSuccessful.Text, f.lblFailed.Text})
        ' The logged statement shows ? in place of the bad value, followed by the value in
        ' brackets and the database's integer error.
        Assert.Contains(Log(f), Function(l) l.Contains("Failed: INSERT INTO quotes VALUES ('Bad', 'x', ?) [notanumber] :: ") And l.Contains("type integer: ""notanumber"""))
        f.Close()
    End Sub

End Class
