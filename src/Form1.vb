Imports System.Xml
Imports System.Data.Odbc

Public Class Form1
    ' DECLARE VARIABLES
    Dim AppPath As String = My.Application.Info.DirectoryPath & "\"
    Dim csvPath As String = ""
    Dim csvFilename As String = ""
    Dim ConnStr As String = ""
    Private WithEvents fsw As IO.FileSystemWatcher ' CSV File Watcher
    Dim LastFailedMsg As String = ""       ' Stores the most recent Failed message for info purposes
    Dim LastSuccessMsg As String = ""      ' Stores the most recent Success message for info purposes
    Const strClickBrowse As String = "[Click button to browse for file]"
    Dim LastWindowState As FormWindowState ' The window state at the last resize
    Dim NoWindowsShell As Boolean = Environment.OSVersion.Platform = PlatformID.Unix ' No shell to open documents, no Move on minimizing

    Private Delegate Sub UpdateStatusDelegate(ByVal stat As String)


#Region " FORM EVENTS "

    ' UNLOADING THE APPLICATION
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub


    ' LOADING THE APPLICATION
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetDSNNames()
        LoadSettings()

        ' If user selected a DSN, test the connection to that DSN
        ' If the connection fails, it's probably because the password has changed
        If cboDSNList.SelectedItem <> "" Then
            If Not TestOdbcConnection() Then
                MsgBox("Connection test to ODBC failed. The program will not function until the test is successful." & vbNewLine & vbNewLine & _
                       "1. Check the settings in this program." & vbNewLine & _
                       "2. Check to make sure the DSN is set up properly in the control panel." & vbNewLine & _
                       "3. Check to make sure this computer can communicate with the database server." & vbNewLine & vbNewLine & _
                       "After checking all of the above, restart this program.", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    Private Sub Form1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Text = "CSV2ODBC v" & My.Application.Info.Version.ToString
        trayIcon.BalloonTipTitle = Me.Text
        trayIcon.Text = Me.Text
        UpdateStatus("Idle")

        ' If not configured, tell the user how to configure
        If Not CheckConfig() Then
            MsgBox("This program will not function until it is properly configured." & vbNewLine & _
                   "Please configure the settings by choosing the Setup menu and then choose Configure." & vbNewLine & _
                   "The password is 'lost' without the quotes.", MsgBoxStyle.Information)
            UpdateStatus("Not Configured")
            Return
        End If

        If AutoStartToolStripMenuItem.Checked Then
            StartFSW()
        End If

        If MinimizeWhenLaunchedToolStripMenuItem.Checked Then
            MinimizeToTray(True)
        End If
    End Sub


    ' WINDOW CHANGED
    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Select Case Me.WindowState
            Case FormWindowState.Minimized
                MinimizeToTray(True)
                EnableGroupBoxes(False)
                SaveSettings()
            Case FormWindowState.Normal
                MinimizeToTray(False)
        End Select
    End Sub

    ' WINDOW MINIMIZED WHERE THAT MOVES NO WINDOW (NO WINDOWS SHELL); SHOWING A MINIMIZED WINDOW RESIZES IT TOO
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If NoWindowsShell AndAlso Me.WindowState = FormWindowState.Minimized AndAlso LastWindowState <> FormWindowState.Minimized Then Form1_Move(sender, e)
        LastWindowState = Me.WindowState
    End Sub

#End Region


#Region " METHODS "


    ' CHECK PROGRAM CONFIGURATION
    Private Function CheckConfig() As Boolean
        If Not IO.Directory.Exists(csvPath) Then Return False ' Check the FSW folder
        If cboDSNList.SelectedItem = "" Then Return False     ' Check the DSN name
        If txtSQL.Text = "" Then Return False                 ' Check the SQL statement
        Return True
    End Function


    ' BUILD A LIST OF DSN'S IN THE DROP-DOWN BOX
    Private Sub GetDSNNames()
        Dim RootKeyUser As Microsoft.Win32.RegistryKey
        Dim RootKeySystem As Microsoft.Win32.RegistryKey
        Dim DSNEntry As String
        Dim strSubKey As String

        ' We have to gather the names from both the USER and SYSTEM sections of the registry
        strSubKey = "Software\ODBC\ODBC.INI\ODBC Data Sources"
        RootKeyUser = My.Computer.Registry.CurrentUser.OpenSubKey(strSubKey, False)
        RootKeySystem = My.Computer.Registry.LocalMachine.OpenSubKey(strSubKey, False)

        ' Clear the list and then add the USER list
        Me.cboDSNList.Items.Clear()
        For Each DSNEntry In If(RootKeyUser Is Nothing, New String() {}, RootKeyUser.GetValueNames())
            Me.cboDSNList.Items.Add(DSNEntry)
        Next DSNEntry

        ' Add the SYSTEM list
        For Each DSNEntry In If(RootKeySystem Is Nothing, New String() {}, RootKeySystem.GetValueNames())
            Me.cboDSNList.Items.Add(DSNEntry)
        Next DSNEntry

        ' close the registry keys
        If RootKeyUser IsNot Nothing Then RootKeyUser.Close()
        If RootKeySystem IsNot Nothing Then RootKeySystem.Close()
    End Sub


    ' WRITE MESSAGES TO THE PROGRAM LOG FILE
    Private Sub WriteLog(ByVal msg As String)
        If Not IO.Directory.Exists(AppPath & "Logs") Then IO.Directory.CreateDirectory(AppPath & "Logs")

        Dim sw As IO.StreamWriter
        sw = New IO.StreamWriter(AppPath & "Logs\CSV2ODBC_" & Now.Year & Now.Month.ToString("00") & Now.Day.ToString("00") & ".log", True)
        sw.WriteLine(Now.ToShortTimeString & " - " & msg)
        sw.Close()
        sw = Nothing

        If msg.Contains("Successful") Then
            LastSuccessMsg = Now.ToShortTimeString & " - " & msg
        ElseIf msg.Contains("Failed") Then
            LastFailedMsg = Now.ToShortTimeString & " - " & msg
        End If
    End Sub


    ' ENABLE/DISABLE THE GROUPBOXES ON THE PROGRAM FORM
    Private Sub EnableGroupBoxes(ByVal Enable As Boolean)
        ' Enable the program controls
        GroupBox1.Enabled = Enable
        GroupBox2.Enabled = Enable
        GroupBox3.Enabled = Enable
        StartNowToolStripMenuItem.Enabled = Not (Enable)

        If Enable Then
            UpdateStatus("Configuration")
        Else
            UpdateStatus("Idle")
        End If
    End Sub


#Region " SETTINGS "

    ' SAVE SETTINGS
    Private Sub SaveSettings()
        Dim xmlW As XmlTextWriter
        xmlW = New XmlTextWriter(AppPath & "CSV2ODBC_Settings.xml", System.Text.Encoding.UTF8)

        Try
            With xmlW
                .WriteStartDocument()
                .WriteComment("CSV2ODBC" & vbNewLine & "Written by Example Author (author@mail.example)")
                .WriteStartElement("CSV2ODBC_Settings")
                .WriteElementString("DSN", CStr(cboDSNList.SelectedItem))
                .WriteElementString("UserID", txtUserID.Text)
                .WriteElementString("Pwd", Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(txtPwd.Text), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
                .WriteElementString("FileWatcher", lblCSVFile.Text)
                .WriteElementString("SQLCommand", txtSQL.Text)
                .WriteElementString("AutoStart", AutoStartToolStripMenuItem.Checked)
                .WriteElementString("MinimizeAtLaunch", MinimizeWhenLaunchedToolStripMenuItem.Checked)
                .WriteElementString("ShowStatusOnWriteback", ShowStatusOnEachWritebackToolStripMenuItem.Checked)
                .WriteElementString("LaunchOnWindowsStart", LaunchWhenWindowsStartsToolStripMenuItem.Checked)
                .WriteEndElement()
                .WriteEndDocument()
            End With
        Catch
        End Try

        xmlW.Close()
        xmlW = Nothing

        ' Set path/filename global variables
        SetPathVars()
    End Sub


    ' LOAD SETTINGS
    Private Sub LoadSettings()
        If Not IO.File.Exists(AppPath & "CSV2ODBC_Settings.xml") Then Return

        Dim xmlR As XmlTextReader
        xmlR = New XmlTextReader(AppPath & "CSV2ODBC_Settings.xml")
        xmlR.XmlResolver = Nothing

        Do While xmlR.EOF = False
            If xmlR.IsStartElement = True Then
                Select Case xmlR.Name
                    Case "DSN" : cboDSNList.SelectedItem = xmlR.ReadString()
                    Case "UserID" : txtUserID.Text = xmlR.ReadString()
                    Case "Pwd" : txtPwd.Text = UnprotectPwd(xmlR.ReadString())
                    Case "FileWatcher" : lblCSVFile.Text = xmlR.ReadString()
                    Case "SQLCommand" : txtSQL.Text = xmlR.ReadString()
                    Case "AutoStart" : AutoStartToolStripMenuItem.Checked = xmlR.ReadString
                    Case "MinimizeAtLaunch" : MinimizeWhenLaunchedToolStripMenuItem.Checked = xmlR.ReadString
                    Case "ShowStatusOnWriteback" : ShowStatusOnEachWritebackToolStripMenuItem.Checked = xmlR.ReadString
                    Case "LaunchOnWindowsStart" : LaunchWhenWindowsStartsToolStripMenuItem.Checked = xmlR.ReadString
                End Select
            End If
            xmlR.Read()
        Loop

        xmlR.Close()

        ' Set path/filename global variables
        SetPathVars()
    End Sub


    ' THE PASSWORD IS SAVED ENCRYPTED FOR THE USER; ONE SAVED PLAIN IS READ AS IT IS
    Private Function UnprotectPwd(ByVal Pwd As String) As String
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(Pwd), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch
            Return Pwd
        End Try
    End Function


    ' SETUP PATH AND FILE NAME VARIABLES CONTAINED IN THE SETTINGS
    Private Sub SetPathVars()
        If lblCSVFile.Text <> "" And lblCSVFile.Text <> strClickBrowse Then
            Dim fi As New IO.FileInfo(lblCSVFile.Text)
            csvPath = fi.DirectoryName & IO.Path.DirectorySeparatorChar
            csvFilename = fi.Name
        End If

        If Not IO.Directory.Exists(csvPath) Then
            lblCSVFile.Text = strClickBrowse
        End If
    End Sub

#End Region


    ' AT STARTUP, CHECK FOR EXISTING CSV FILE WITH UNPROCESSED DATA
    Private Sub CheckForExistingCsvFile()
        Dim CsvTxt As String

        If IO.File.Exists(csvPath & csvFilename) Then
            CsvTxt = "Data found at startup. Data contains: " & vbNewLine & vbNewLine
            Dim sr As IO.StreamReader
            sr = New IO.StreamReader(csvPath & csvFilename)
            CsvTxt &= sr.ReadToEnd()
            sr.Close()
            sr = Nothing
            If MsgBox(CsvTxt & vbNewLine & vbNewLine & "Do you wish to process this data (Yes) or delete it (No) ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Existing Data Found!") = MsgBoxResult.Yes Then
                ReadCsvFile()
            Else
                IO.File.Delete(csvPath & csvFilename)
            End If
        End If
    End Sub


#Region " DATABASE CONNECTIVITY "

    ' READ THE FSW-MONITORED CSV FILE
    Private Sub ReadCsvFile()
        ' Build and open connection to csv file
        Dim csvConn As New OdbcConnection("Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" & csvPath & ";Extensions=asc,csv,tab,txt;")
        Dim csvCmd As New OdbcCommand("SELECT * FROM [" & csvFilename & "]", csvConn)
        Dim sdr As OdbcDataReader = Nothing
        Try
            csvConn.Open()

            ' Read the csv file contents
            sdr = csvCmd.ExecuteReader()

            ' Build ODBC SQL command for each row
            While (sdr.Read)
                Dim ODBCsql As String = txtSQL.Text
                Dim Values As New List(Of Object) ' The values of the placeholders outside quotes, in their order in the SQL

                ' A placeholder outside quotes becomes a parameter (?) that takes its value; one inside quotes takes it below
                ODBCsql = System.Text.RegularExpressions.Regex.Replace(ODBCsql, "'[^']*'|\{\d+\}", Function(m)
                    For I As Integer = 0 To sdr.FieldCount - 1
                        If m.Value = "{" & CStr(I + 1) & "}" Then Values.Add(sdr(I)) : Return "?"
                    Next I
                    Return m.Value
                End Function)

                ' Parse the SQL template form and build the ODBC SQL command from the csv data
                For I As Integer = 0 To sdr.FieldCount - 1
                    If ODBCsql.Contains("{" & CStr(I + 1) & "}") Then
                        If sdr(I) Is DBNull.Value Then
                            ODBCsql = ODBCsql.Replace("{" & CStr(I + 1) & "}", "")
                        Else
                            ODBCsql = ODBCsql.Replace("{" & CStr(I + 1) & "}", CStr(sdr(I)).Replace("'", "''"))  ' Double the single quotes here so the value can be included in a single-quote string in the SQL.
                        End If
                    End If
                Next I

                ' Execute the ODBC SQL command - Write it to the ODBC database
                ExecuteOdbcCommand(ODBCsql, Values.ToArray())
            End While

            ' Close all ODBC resources
            sdr.Close()
            csvConn.Close()

            sdr = Nothing
            csvCmd = Nothing
            csvConn = Nothing

            ' The file is not deleted until it is completely processed above
            ' Delete the existing file
            IO.File.Delete(csvPath & csvFilename)
        Catch ex As Exception ' Reading or deleting the file failed: it is left for the next start
            WriteLog("Failed: " & csvPath & csvFilename & " :: " & ex.Message)
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            If csvConn IsNot Nothing Then csvConn.Close()
        End Try
    End Sub

#End Region


#Region " MONITOR-FILE WATCH SERVICE "

    ' START THE CSV FOLDER-FILE WATCH
    Private Sub StartFSW()
        If lblStatus.Text = "Not Configured" Then
            MsgBox("Cannot start. System is not configured. Please configure the settings and try again.", MsgBoxStyle.Critical)
        Else
            If (fsw Is Nothing) Then
                ' The monitor-file folder contains unprocessed data if the file exists
                CheckForExistingCsvFile()

                ' Setup and enable the monitor-file watcher
                fsw = New IO.FileSystemWatcher(csvPath, csvFilename)
                fsw.EnableRaisingEvents = True

                UpdateStatus("Active")
                ConfigureToolStripMenuItem.Enabled = False
                SaveSettingsToolStripMenuItem.Enabled = False
            End If
        End If
    End Sub


    ' STOP THE CSV FOLDER-FILE WATCH
    Private Sub StopFSW()
        If (fsw Is Nothing) Then Return
        fsw.EnableRaisingEvents = False
        fsw = Nothing
        UpdateStatus("Idle")
        ConfigureToolStripMenuItem.Enabled = True
        SaveSettingsToolStripMenuItem.Enabled = True
    End Sub


    ' THE MONITORED CSV FILE WAS CREATED
    Private Sub fsw_event(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles fsw.Created
        ' Wait until the file can be opened
        Do
            If Not IO.File.Exists(csvPath & csvFilename) Then Return
            Try
                Dim sr As New IO.StreamReader(csvPath & csvFilename)
                sr.Close()
                sr = Nothing
                Exit Do
            Catch
            End Try
        Loop

        ReadCsvFile()
    End Sub

#End Region


#End Region


#Region " INTERFACE CONTROL EVENTS "

    ' RESTORE FROM SYSTEM TRAY OR SHOW STATUS
    Private Sub trayIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trayIcon.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MinimizeToTray(False)
        Else
            trayIcon.ShowBalloonTip(1)
        End If
    End Sub


    ' BROWSE FOR FILE
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim sdlg As New SaveFileDialog
        With sdlg
            .Filter = "CSV Files (*.txt;*.csv)|*.txt;*.csv"
            .Title = "Select or Key-Enter CSV Filename"
            .OverwritePrompt = False
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            lblCSVFile.Text = .FileName
        End With
        sdlg = Nothing
    End Sub


    ' GET NEW LIST OF DSN NAMES IF THE LIST IS DROPPED
    Private Sub cboDSNList_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDSNList.DropDown
        GetDSNNames()
    End Sub


#Region " MENU ITEMS "

    ' MENU ITEM :: HELP ABOUT
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub


    ' MENU ITEM :: AUTO-START FSW
    Private Sub AutoStartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoStartToolStripMenuItem.Click
        AutoStartToolStripMenuItem.Checked = Not (AutoStartToolStripMenuItem.Checked)
    End Sub


    ' MENU ITEM :: MINIMIZE WHEN LAUNCHED
    Private Sub MinimizeWhenLaunchedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeWhenLaunchedToolStripMenuItem.Click
        MinimizeWhenLaunchedToolStripMenuItem.Checked = Not (MinimizeWhenLaunchedToolStripMenuItem.Checked)
    End Sub


    ' MENU ITEM :: SHOW STATUS ON WRITEBACKS
    Private Sub ShowStatusOnEachWritebackToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowStatusOnEachWritebackToolStripMenuItem.Click
        ShowStatusOnEachWritebackToolStripMenuItem.Checked = Not (ShowStatusOnEachWritebackToolStripMenuItem.Checked)
    End Sub


    ' MENU ITEM :: EXIT
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Windows.Forms.Application.Exit()
    End Sub


    ' MENU ITEM :: CONFIGURE
    Private Sub ConfigureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureToolStripMenuItem.Click
        If InputBox("Enter the configuration password:", "Configure") = "lost" Then
            EnableGroupBoxes(True)
        End If
    End Sub


    ' MENU ITEM :: START
    Private Sub StartNowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartNowToolStripMenuItem.Click
        StartFSW()
    End Sub


    ' MENU ITEM :: STOP
    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        StopFSW()
    End Sub

    ' MENU ITEM :: LAUNCH ON WINDOWS STARTUP
    Private Sub LaunchWhenWindowsStartsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchWhenWindowsStartsToolStripMenuItem.Click
        LaunchWhenWindowsStartsToolStripMenuItem.Checked = Not (LaunchWhenWindowsStartsToolStripMenuItem.Checked)
        If LaunchWhenWindowsStartsToolStripMenuItem.Checked = True Then
            CreateStartupMenuShortcut()
        Else
            DeleteStartupMenuShortcut()
        End If
    End Sub


    ' MENU ITEM :: OPEN LOG FILE
    Private Sub OpenLogFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenLogFileToolStripMenuItem.Click
        Dim O As New OpenFileDialog
        With O
            .Filter = "Log Files (*.log)|*.log"
            .InitialDirectory = AppPath & "Logs"
            .Multiselect = False
            .Title = "Open Log File"

            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            OpenDocument(.FileName)
        End With
        O = Nothing
    End Sub


    ' OPEN A DOCUMENT IN THE DESKTOP'S VIEWER (xdg-open where there is no Windows shell)
    Private Sub OpenDocument(ByVal File As String)
        If NoWindowsShell Then Process.Start("xdg-open", """" & File.Replace("\", "/") & """") Else Process.Start(File)
    End Sub


    ' MENU ITEM :: HELP FILE
    Private Sub ViewHelpFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewHelpFileToolStripMenuItem.Click
        If IO.File.Exists(AppPath & "CSV2ODBC_Help.mht") Then
            OpenDocument(AppPath & "CSV2ODBC_Help.mht")
        Else
            MsgBox("Help file not found.", MsgBoxStyle.Exclamation)
        End If
    End Sub


    ' MENU ITEM :: SAVE SETTINGS
    Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveSettingsToolStripMenuItem.Click
        SaveSettings() : EnableGroupBoxes(False)

        If Not TestOdbcConnection() Then
            MsgBox("Connection test to ODBC failed." & vbNewLine & _
                   "Settings were saved but the program will not work without a successful connection." & vbNewLine & _
                   "Check the UserID and Password for the selected connection and try again.", MsgBoxStyle.Critical)
            UpdateStatus("Not Configured")
        Else
            If CheckConfig() Then   ' Check the configuration.  The only thing that could show up if not configured is that the FSW path is not valid.
                MsgBox("Connection test to ODBC successful." & vbNewLine & "Settings were saved and the program is ready for use.", MsgBoxStyle.Information)
                UpdateStatus("Idle")
            Else
                MsgBox("Settings were saved but not all the settings are properly configured." & vbNewLine & _
                       "The program will not work until all settings are corrected.", MsgBoxStyle.Critical)
                UpdateStatus("Not Configured")
            End If
        End If
    End Sub


    ' MENU ITEMS :: SHOW SUCCESSFUL/FAILED MESSAGE
    Private Sub lblFailed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFailed.Click
        Dim iw As New InfoWindow("Last Failed Message", LastFailedMsg)
        iw.Show()
        iw.Top = Me.Top + Me.Height - (Me.Height / 2) - (iw.Height / 2)
        iw.Left = Me.Left + Me.Width - (Me.Width / 2) - (iw.Width / 2)
        iw = Nothing
    End Sub

    Private Sub lblSuccessful_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSuccessful.Click
        Dim iw As New InfoWindow("Last Success Message", LastSuccessMsg)
        iw.Show()
        iw.Top = Me.Top + Me.Height - (Me.Height / 2) - (iw.Height / 2)
        iw.Left = Me.Left + Me.Width - (Me.Width / 2) - (iw.Width / 2)
        iw = Nothing
    End Sub
#End Region


#End Region

#Region " DATABASE CONNECTIVITY "

    ' TEST OUR ODBC CONNECTION
    Private Function TestOdbcConnection() As Boolean
        ' Test the odbc connection and then close it
        ConnStr = "DSN=" & CStr(cboDSNList.SelectedItem) & ";UID=" & txtUserID.Text & ";PWD={" & txtPwd.Text.Replace("}", "}}") & "};"
        Dim OConn As New OdbcConnection(ConnStr)
        Try
            OConn.Open()
            OConn.Close()
            OConn = Nothing
            Return True
        Catch OdbcEx As OdbcException
            OConn = Nothing
            Return False
        End Try
    End Function


    ' EXECUTE ODBC COMMAND (EACH ? TAKES THE NEXT OF THE VALUES; THE LOG SHOWS THEM AFTER THE COMMAND)
    Private Sub ExecuteOdbcCommand(ByVal SqlCmd As String, ByVal ParamArray Values() As Object)
        Dim OConn As New OdbcConnection(ConnStr)
        Dim OCmd As New OdbcCommand(SqlCmd, OConn)
        For Each Value As Object In Values : OCmd.Parameters.AddWithValue("", Value) : Next
        If Values.Length > 0 Then SqlCmd &= " [" & String.Join(", ", Values) & "]"
        Try
            OConn.Open()
            OCmd.ExecuteNonQuery() 'write ODBC data here
            UpdateStatus("Successful")
            WriteLog("Successful: " & SqlCmd)
        Catch OdbcEx As OdbcException
            UpdateStatus("Failed")
            WriteLog("Failed: " & SqlCmd & " :: " & OdbcEx.Message)
        Finally
            If OConn.State <> ConnectionState.Closed Then OConn.Close() ' Close ODBC connection
            UpdateStatus("Total") ' Update the status bar
        End Try
        OCmd = Nothing
        OConn = Nothing
    End Sub


    ' UPDATE THE STATUS BAR
    Private Sub UpdateStatus(ByVal stat As String)
        If StatusStrip1.InvokeRequired Then
            StatusStrip1.Invoke(New UpdateStatusDelegate(AddressOf UpdateStatus), New Object() {stat})
            Exit Sub
        Else
            If stat = "Total" Then
                lblSQLTransactions.Text = CInt(lblSQLTransactions.Text) + 1
            ElseIf stat = "Successful" Then
                lblSuccessful.Text = CInt(lblSuccessful.Text) + 1
            ElseIf stat = "Failed" Then
                lblFailed.Text = CInt(lblFailed.Text) + 1
            Else
                lblStatus.Text = stat
            End If

            ' Update the traybar tooltip
            trayIcon.BalloonTipText = "Last Status: " & stat & vbNewLine & "--------------------" & vbNewLine & _
                                      "Records Written: " & lblSuccessful.Text & vbNewLine & _
                                      "Records Failed: " & lblFailed.Text & vbNewLine & "--------------------" & vbNewLine & _
                                      "Total Attempts: " & lblSQLTransactions.Text & vbNewLine & _
                                      "Current Status: " & lblStatus.Text

            If ShowStatusOnEachWritebackToolStripMenuItem.Checked = True AndAlso (stat = "Successful" Or stat = "Failed") Then trayIcon.ShowBalloonTip(5) ' Show traybar tooltip balloon
        End If
    End Sub

#End Region

#Region " TRAYICON PROCEDURE "

    ' MINIMIZE TO SYSTEM TRAY
    Private Sub MinimizeToTray(Optional ByVal Minimize As Boolean = True)
        If Minimize AndAlso NoWindowsShell Then ReDockTrayIcon()
        trayIcon.Visible = Minimize
        If Not (Minimize) Then Me.WindowState = FormWindowState.Normal
        Me.Visible = Not (Minimize)
    End Sub

    ' MONO DOCKS A TRAY ICON IN THE TRAY ONLY ONCE: DOCK A NEW ONE LIKE IT
    Private Sub ReDockTrayIcon()
        Dim OldIcon As NotifyIcon = trayIcon
        trayIcon = New NotifyIcon(components) With {.Icon = OldIcon.Icon, .Text = OldIcon.Text, .BalloonTipIcon = OldIcon.BalloonTipIcon, _
                                                   .BalloonTipTitle = OldIcon.BalloonTipTitle, .BalloonTipText = OldIcon.BalloonTipText}
        OldIcon.Dispose()
    End Sub

#End Region

#Region " STARTUP MENU SHORTCUT "

    ' CREATE A STARTUP SHORTCUT
    Private Sub CreateStartupMenuShortcut()
        Dim lnk As New MSjogren.Samples.ShellLink.VB.ShellShortcut(My.Computer.FileSystem.SpecialDirectories.Programs & "\Startup\CSV2ODBC.lnk")
        With lnk
            .Description = "http://csvtool.example"
            .WorkingDirectory = AppPath
            .Path = AppPath & "CSV2ODBC.exe"
            .IconPath = .Path
            .IconIndex = 0
            .WindowStyle = ProcessWindowStyle.Normal
            .Save()
        End With
        lnk = Nothing
    End Sub

    ' DELETE THE STARTUP SHORTCUT
    Private Sub DeleteStartupMenuShortcut()
        Try
            System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Programs & "\Startup\CSV2ODBC.lnk")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Class
