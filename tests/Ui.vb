<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 as its user does, and answers its modal dialogs so that no test waits on one
Module Ui
    Public Dialogs As New List(Of String)   ' the text of each dialog answered

    ' A private member of the form
    Function Member(ByVal f As Form1, ByVal name As String) As Object
        Return GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ' Runs action; each modal dialog it opens is answered: the button whose text is answer is clicked,
    ' or else answer is typed into its text box and its default button pressed
    Sub Answering(ByVal answer As String, ByVal action As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                   Dim all = Descendants(d)
                                   Dim msg = d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   Dialogs.Add(If(msg Is Nothing, String.Join(" | ", all.Select(Function(c) c.Text)), msg.GetValue(d)))
                                   Dim b = all.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = answer)
                                   If b IsNot Nothing Then b.PerformClick() : Continue For
                                   For Each tb In all.OfType(Of TextBox)() : tb.Text = answer : Next
                                   If d.AcceptButton IsNot Nothing Then d.AcceptButton.PerformClick() Else d.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
    End Sub

    Function Descendants(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control) From {c}
        For Each child As Control In c.Controls : all.AddRange(Descendants(child)) : Next
        Return all
    End Function

    ' Pumps the form's messages until done() is true or the seconds run out
    Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim deadline = Now.AddSeconds(seconds)
        Do Until done()
            If Now > deadline Then Return False
            Application.DoEvents() : Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' Starts Form1 as the program does, with this settings file beside the exe (none when Nothing); answer goes to its dialogs
    Function Start(ByVal settings As String, Optional ByVal answer As String = "OK") As Form1
        Dim f As New Form1
        Dim file = Member(f, "AppPath") & "CSV2ODBC_Settings.xml"
        If settings Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, settings)
        If IO.Directory.Exists(Member(f, "AppPath") & "Logs") Then IO.Directory.Delete(Member(f, "AppPath") & "Logs", True)
        Dialogs.Clear()
        Answering(answer, Sub()
                              f.Show()
                              WaitFor(Function() f.Text <> "CSV2ODBC")
                          End Sub)
        Return f
    End Function

    ' The lines of the program's logs
    Function Log(ByVal f As Form1) As String()
        Return IO.Directory.GetFiles(Member(f, "AppPath") & "Logs").SelectMany(Function(p) IO.File.ReadAllLines(p)).ToArray()
    End Function

    ' A settings file for the test DSN, watching csvFile with this SQL template
    Function Settings(ByVal csvFile As String, ByVal sql As String) As String
        Return "<CSV2ODBC_Settings><DSN>csv2odbc</DSN><UserID>csv2odbc</UserID><Pwd>csv2odbc</Pwd><FileWatcher>" & csvFile & _
               "</FileWatcher><SQLCommand>" & Security.SecurityElement.Escape(sql) & "</SQLCommand></CSV2ODBC_Settings>"
    End Function

    ' Runs SQL on the test DSN; returns the first value of a query
    Function Db(ByVal sql As String) As Object
        Using conn As New Data.Odbc.OdbcConnection("DSN=csv2odbc;UID=csv2odbc;PWD=csv2odbc;"), cmd As New Data.Odbc.OdbcCommand(sql, conn)
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' A new empty folder for the watched CSV file
    Function NewFolder() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "csv2odbc-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' Drops a CSV file into the watched folder as a whole: written beside it, then moved in
    Sub Drop(ByVal file As String, ByVal text As String)
        IO.File.WriteAllText(file & ".tmp", text)
        IO.File.Move(file & ".tmp", file)
    End Sub
End Module
