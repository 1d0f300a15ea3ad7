' Restores a chosen policy database dump onto this server. At load it checks the registry for the
' product's install path and the policy broker service, and closes the form if either is missing.
' When a file is picked, it scans the file for the dump marker, the source version and any
' replication hosts. Button2 then runs a fixed chain of external commands. The shared fields hold
' the install path, the timestamped log path that AddText appends to, and the host list that the
' file scan fills; any failing command ends the whole process with exit code 1.
Imports System.IO
Imports System.ServiceProcess

Public Class PDIU
    ''' <summary>
    ''' Relative folder appended to FPPath; the logs and backup folders both sit under it.
    ''' </summary>
    Dim GALVELIADirectory As String = "\GALVELIASystems\PBItool"

    ''' <summary>
    ''' Set once per form instance, so every AddText call in a session writes to one file, e.g. a
    ''' form created at 14:05:09 gets a name ending in 140509.log.
    ''' </summary>
    Dim LogTime As String = DateTime.Now.ToString("yyyyMMddHHmmss")
    ''' <summary>
    ''' InstallPath with its "\Web Security" segment removed, giving the parent folder; Button2
    ''' appends that segment again for ChDir, and this initializer runs before PDIU_Load checks the
    ''' value.
    ''' </summary>
    Dim FPPath As String = Replace(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Websense", "InstallPath", Nothing), "\Web Security", "")
    Dim LogFilePathdir As String = FPPath & GALVELIADirectory & "\logs"

    Dim LogfilePath As String = LogFilePathdir & "\" & "PBImportLog-" & LogTime & ".log"


    ''' <summary>
    ''' Grown one slot at a time by PBRArrayAddElement; the separate count is needed because
    ''' Array.Clear empties slots without shrinking the array.
    ''' </summary>
    Dim PolicyBrokerReplicationServers() As String
    Dim PolicyBrokerReplicationServersElements As Integer = 0

    ''' <summary>
    ''' ANSI shell call used only by OpenUrl to hand a link to the shell's default handler.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As IntPtr, ByVal Operation As String, ByVal Filename As String, Optional ByVal Parameters As String = "", Optional ByVal Directory As String = "", Optional ByVal WindowStyle As Integer = 2) As IntPtr

    ''' <summary>
    ''' CheckBox1 only displays the install path found at load, and its Text also seeds the file
    ''' dialog's start folder.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Close() does not leave this method, so the log folder is still created and both lines are
    ''' still logged on the error paths.
    ''' </summary>
    Private Sub PDIU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Websense", "InstallPath", Nothing) Is Nothing Then
            MsgBox("This is not a Forcepoint Web Security server.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Close()
        ElseIf My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\CurrentControlSet\Services\WebsensePolicyBroker", "DisplayName", Nothing) Is Nothing Then
            MsgBox("This is not a Forcepoint Web Security Policy Broker server.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Close()
        Else
            CheckBox1.Text = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Websense", "InstallPath", Nothing)
            CheckBox1.Checked = True
        End If

        ' Must come before the first AddText, because File.AppendAllText creates the file but not
        ' a missing folder.
        System.IO.Directory.CreateDirectory(LogFilePathdir)
        AddText("User " & """" & Environment.UserName & """" & " initialized import tool.")
        AddText("Found Forcepoint software at " & """" & CheckBox1.Text & """" & ".")

    End Sub
    ''' <summary>
    ''' Runs only after a confirmed choice in the dialog opened by Button1, and makes three separate
    ''' passes over the file: marker check, version read and replication host scan.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Opening and closing the file at once throws here if it cannot be read, before TextBox1
        ' is filled.
        OpenFileDialog1.OpenFile().Close()
        TextBox1.Text = OpenFileDialog1.FileName

        ProgressLabel.Text = "Opening " & TextBox1.Text & "."
        AddText(ProgressLabel.Text)

        Dim FMatch As Boolean = False '"PGDMP"
        ' The \b anchors require PGDMP as a whole word; the loop still reads to the end of the
        ' file after a hit.
        Dim regexp1 As New System.Text.RegularExpressions.Regex("\b" & System.Text.RegularExpressions.Regex.Escape("PGDMP") & "\b")

        Using reader2 As StreamReader = New StreamReader(TextBox1.Text)
            Do While reader2.EndOfStream = False
                Dim tline As String = reader2.ReadLine()

                If regexp1.IsMatch(tline) Then
                    FMatch = True
                End If
            Loop

        End Using

        ' Button2 refuses to run while TextBox1 is empty, so clearing it blocks importing the
        ' rejected file.
        If Not FMatch Then
            TextBox1.Text = ""
            MsgBox("Selected file is not a Forcepoint Policy Database file.")
            UpdateProgressLabel("Selected file is not a Forcepoint Policy Database file.")
            Exit Sub
        Else
            UpdateProgressLabel("Selected file is a Forcepoint Policy Database file.")
        End If

        ' Drops hosts from a previously selected file so they do not pile up across selections.
        If PolicyBrokerReplicationServersElements > 0 Then
            Array.Clear(PolicyBrokerReplicationServers, 0, PolicyBrokerReplicationServers.Length)
            PolicyBrokerReplicationServersElements = 0
        End If

        'Software Version
        Using reader2 As StreamReader = New StreamReader(TextBox1.Text)
            Do While reader2.EndOfStream = False

                Dim tline As String = reader2.ReadLine()
                ' Every matching line repeats the comparison and overwrites labelPBVersion, so the
                ' last match in the file is what the label shows.
                If System.Text.RegularExpressions.Regex.IsMatch(tline, "\b" & System.Text.RegularExpressions.Regex.Escape("Version") & "\b") And
                            tline.Contains("Globals") = False And tline.Contains(Chr(34) & "Name" & Chr(34) & "='") = False Then

                    Dim statementIndexOf As Integer = tline.IndexOf("Version")
                    ' Takes everything after the first "Version" (7 characters), e.g.
                    ' "Version\t1.2.3\N" gives "\t1.2.3\N", which the next two lines reduce to
                    ' "1.2.3".
                    Dim VersionInstalledtoGet As String = tline.Substring(statementIndexOf + 7, (tline.Length - statementIndexOf) - 7)
                    VersionInstalledtoGet = VersionInstalledtoGet.Replace("\N", "")
                    VersionInstalledtoGet = VersionInstalledtoGet.Trim

                    Dim VersionInstalled As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Websense", "ProductVersion", Nothing)
                    ' Drops the last five characters so the form matches the file's text, e.g.
                    ' "1.2.3.4567" becomes "1.2.3"; a value shorter than five characters makes
                    ' Substring throw.
                    VersionInstalled = VersionInstalled.Substring(0, VersionInstalled.Length - 5)

                    UpdateProgressLabel("Found installed software as version " & VersionInstalled)
                    UpdateProgressLabel("Found Policy Database to be imported as version " & VersionInstalledtoGet)

                    ' A mismatch only adds a message; nothing here blocks the import, and
                    ' Button2's upgrade step follows the restore either way.
                    If Not VersionInstalled = VersionInstalledtoGet Then
                        UpdateProgressLabel("Importing Database version " & VersionInstalledtoGet & ".  You have installed version " & VersionInstalled & ".  If you import this database, it will be upgraded to " & VersionInstalled & ".")
                    Else
                        UpdateProgressLabel("Database from version " & VersionInstalledtoGet & ".   Installed software version " & VersionInstalled & " installed.")
                    End If
                    labelPBVersion.Text = "Database from version " & VersionInstalledtoGet & ".   Installed software version " & VersionInstalled & " installed."
                End If
            Loop
        End Using

        Using reader2 As StreamReader = New StreamReader(TextBox1.Text)
            Do While reader2.EndOfStream = False
                Dim tline As String = reader2.ReadLine()
                ' Lines carrying the replication connection string name the other broker hosts
                ' this dump was tied to.
                Dim regexp2 As New System.Text.RegularExpressions.Regex("\b" & System.Text.RegularExpressions.Regex.Escape(" user=replication_user password=") & "\b")

                If regexp2.IsMatch(tline) Then
                    Dim statementIndexOf As Integer = tline.IndexOf(" user=replication_user password=")
                    Dim HoststatementIndexOf As Integer = tline.IndexOf("host=")

                    ' The text after host= up to and including the space before user=, so
                    ' FirstWords finds the space that ends the address.
                    Dim PBIPAddress As String = FirstWords(tline.Substring(HoststatementIndexOf + 5, statementIndexOf - HoststatementIndexOf - 4), 1)
                    PBIPAddress = PBIPAddress.Trim
                    Dim PBFirstChar As Char = PBIPAddress.First

                    PBRArrayAddElement(PBIPAddress)

                End If
            Loop
        End Using

        ' With hosts found, standalone mode is preselected so Button2 counts and runs that step;
        ' with none, the option is disabled and unchecked so the step is skipped.
        If PolicyBrokerReplicationServersElements > 0 Then
            optionMakeStandalone.Enabled = True
            optionMakeStandalone.Checked = True
            Dim PBRArrayList As String = String.Join(",", PolicyBrokerReplicationServers)
            UpdateProgressLabel("Policy Database imported is associated with IP address(es) [" & PBRArrayList & "]. The database will be set to standalone after import. Uncheck the option 'Remove Policy Broker Replication from imported file' to leave as is. ")
        Else
            optionMakeStandalone.Enabled = False
            optionMakeStandalone.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Appends to the on-screen text and mirrors the same line, timestamped, into the log file.
    ''' </summary>
    Sub UpdateProgressLabel(ByVal input As String)
        If input IsNot "" Then
            ProgressLabel.Text = ProgressLabel.Text & Environment.NewLine & input
            AddText(input)
        End If
    End Sub

    Public Function FirstWords(ByVal input As String, ByVal count As Integer)
        Dim countSeparators As Integer = count
        For i = 0 To input.Length - 1
            Dim element As String = input(i)
            If element = " " Then
                countSeparators -= 1
            End If
            If countSeparators = 0 Then
                Return input.Substring(0, i)
            End If
        Next
        Return ""
    End Function

    Sub PBRArrayAddElement(ByVal IPtoAdd As String)

        ' ReDim Preserve resizes to count+1 slots, so the new address always lands in the last
        ' slot; after a reset this also shrinks the array back to one slot.
        ReDim Preserve PolicyBrokerReplicationServers(0 To PolicyBrokerReplicationServersElements)
        PolicyBrokerReplicationServers(PolicyBrokerReplicationServersElements) = IPtoAdd

        PolicyBrokerReplicationServersElements += 1
    End Sub


    ''' <summary>
    ''' Clears both labels so the file handler's messages start fresh; a cancelled dialog leaves
    ''' TextBox1 unchanged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ProgressLabel.Text = ""
        labelPBVersion.Text = ""
        OpenFileDialog1.Title = "Please select a Forcepoint Policy Database file."
        OpenFileDialog1.InitialDirectory = CheckBox1.Text
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Runs backup, service stop, restore, upgrade, database service start, Globals cleanup,
    ''' optional standalone and primary modes, database service stop, then full service start. Any
    ''' failure exits at once, skipping every later step including the final service start.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim myDateString As String = DateTime.Now.ToString("yyyyMMddHHmmss")
        ' Base count of six steps: backup, stop, restore, upgrade, clean and start. Each optional
        ' step adds one. A skipped backup still makes its progress update, so it stays counted and
        ' the last update is always stepNo/stepNo = 100.
        Dim stepNo As Integer = 6
        ' step1 counts finished steps, e.g. with standalone checked stepNo is 7 and the first
        ' update sets 1/7*100 = 14.29, stored as 14.
        Dim step1 As Integer = 1

        If TextBox1.Text = "" Then
            MsgBox("Please select the file to import.")
            Exit Sub
        End If

        ' Password checks come before any command runs, so a rejected pair aborts with nothing
        ' changed.
        If optionPrimaryBroker.Checked Then
            If txtPassword1.Text = txtPassword2.Text Then
            Else
                MsgBox("Please enter the same password in both text boxes to set the Primary Policy Broker.")
                Exit Sub
            End If

            ' Reached only when both texts are equal, so this rejects the case where both are
            ' empty.
            If txtPassword1.Text = "" And txtPassword2.Text = "" Then
                MsgBox("Please enter a password in the two text boxes to set the Primary Policy Broker.")
                Exit Sub
            End If

            If optionDebug.Checked Then
                MsgBox("Password to set Primary Policy Broker Is: " & txtPassword1.Text)
            End If


            stepNo += 1
        End If

        If optionMakeStandalone.Checked Then
            stepNo += 1
        End If


        ' Created even when the backup is skipped.
        System.IO.Directory.CreateDirectory(FPPath & GALVELIADirectory & "\PDBackups")

        ' Relative paths such as bin\pgsetup.exe and bin\postgres\bin\psql.exe below resolve
        ' against this working directory.
        ChDir(FPPath & "\Web Security")
        ' Controls the policy database service alone, which the cleanup and mode commands need
        ' running while the other services stay stopped.
        Dim FPPGsc As New System.ServiceProcess.ServiceController("WebsensePolicyDB")

        If optionOutputLogFile.Checked Then
            ' Writes the whole on-screen text as one untimestamped block followed by a blank line,
            ' separating the file checks from the import entries.
            File.AppendAllText(LogfilePath, ProgressLabel.Text & Environment.NewLine & Environment.NewLine)
            AddText("Enhanced Logging enabled.  Starting import.")
        End If

        If Not optionDoNotBackup.Checked Then

            UpdateProgressLabel("Backing up Policy Database to " & Chr(39) & FPPath & GALVELIADirectory & "\PDBackups\" & "BackupDB-" & myDateString & ".pdb" & Chr(39))

            If optionOutputLogFile.Checked Then
                AddText("Running Process - " & "bin\pgsetup.exe --save " & Chr(34) & FPPath & GALVELIADirectory & "\PDBackups\" & "BackupDB-" & myDateString & ".pdb" & Chr(34))
            End If
            Directory.CreateDirectory(FPPath & GALVELIADirectory & "\PDBackups\")
            ' The backup name reuses myDateString, so the file matches the path shown above; every
            ' call in this method passes Read_Output False and Process_Hide True.
            If Not Run_Process("bin\pgsetup.exe", " --save " & Chr(34) & FPPath & GALVELIADirectory & "\PDBackups\" & "BackupDB-" & myDateString & ".pdb" & Chr(34), False, True) Then

                If optionOutputLogFile.Checked Then
                    AddText("Could Not back up the existing Forcepoint Policy Database.")
                End If
                MsgBox("Could not back up the existing Forcepoint Policy Database.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")

                Environment.Exit(1)
            End If
        Else
            AddText("Skipping Policy Database backup as per checkbox.")
        End If

        ' / yields a Double that is rounded when stored, e.g. 1/6*100 = 16.67 becomes 17.
        ProgressBar1.Value = (step1 / stepNo) * 100

        UpdateProgressLabel("Stopping the Forcepoint services.")

        If optionOutputLogFile.Checked Then
            AddText("Running Process - " & "WebsenseAdmin.exe stop")
        End If

        If Not Run_Process("WebsenseAdmin.exe", "stop", False, True) Then
            If optionOutputLogFile.Checked Then
                AddText("Could not stop the Forcepoint services.")
            End If
            MsgBox("Could not stop the Forcepoint services.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Environment.Exit(1)
        End If


        step1 += 1
        ProgressBar1.Value = (step1 / stepNo) * 100

        'Import Policy Database
        UpdateProgressLabel("Importing Policy Database " & TextBox1.Text & ".")

        If optionOutputLogFile.Checked Then
            AddText("Running Process - " & "bin\pgsetup.exe --restore " & Chr(34) & TextBox1.Text & Chr(34) & " --no-clobber")
        End If
        ' The restore runs only after the stop step succeeded.
        If Not Run_Process("bin\pgsetup.exe", "--restore " & Chr(34) & TextBox1.Text & Chr(34) & " --no-clobber", False, True) Then
            If optionOutputLogFile.Checked Then
                AddText("Could not import the Policy Database.")
            End If
            MsgBox("Could not import the Policy Database.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Environment.Exit(1)
        End If

        step1 += 1
        ProgressBar1.Value = (step1 / stepNo) * 100

        'Upgrade Policy Database
        UpdateProgressLabel("Upgrading Policy Database.")

        If optionOutputLogFile.Checked Then
            AddText("Running Process - " & "bin\pgsetup.exe --upgrade")
        End If
        ' Runs after the restore, matching the upgrade warning the file handler shows when
        ' versions differ.
        If Not Run_Process("bin\pgsetup.exe", "--upgrade ", False, True) Then
            If optionOutputLogFile.Checked Then
                AddText("Could not upgrade the Policy Database.")
            End If
            MsgBox("Could not upgrade the Policy Database.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Environment.Exit(1)

        End If

        step1 += 1
        ProgressBar1.Value = (step1 / stepNo) * 100

        ' WaitForStatus has no timeout here, so the method blocks until the service reports
        ' Running.
        FPPGsc.Start()
        FPPGsc.WaitForStatus(ServiceControllerStatus.Running)

        UpdateProgressLabel("Cleaning Policy Database of old Triton Managers.")

        If optionOutputLogFile.Checked Then
            AddText("Running Process - " & "bin\postgres\bin\psql.exe -U postgres -d wspolicy -p 6432 -c " & Chr(34) & "DELETE FROM \" & Chr(34) & "Globals\" & Chr(34) & " WHERE \" & Chr(34) & "Name\" & Chr(34) & "='Manager/EIPClusterIP'" & Chr(34))
            AddText("Running Process - " & "bin\postgres\bin\psql.exe -U postgres -d wspolicy -p 6432 -c " & Chr(34) & "DELETE FROM \" & Chr(34) & "Globals\" & Chr(34) & " WHERE \" & Chr(34) & "Name\" & Chr(34) & "='Manager/EIPClusterId'" & Chr(34))
        End If
        ' The \" pairs put double quotes around Globals and Name inside the -c argument, so psql
        ' receives quoted identifiers; the two deletes differ only in the key's last letters.
        If Not Run_Process("bin\postgres\bin\psql.exe", "-U postgres -d wspolicy -p 6432 -c " & Chr(34) & "DELETE FROM \" & Chr(34) & "Globals\" & Chr(34) & " WHERE \" & Chr(34) & "Name\" & Chr(34) & "='Manager/EIPClusterIP'" & Chr(34), False, True) Then

            If optionOutputLogFile.Checked Then
                AddText("Could not clean the Policy Database.")
            End If
            MsgBox("Could not clean the Policy Database.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Environment.Exit(1)
        End If

        If Not Run_Process("bin\postgres\bin\psql.exe", "-U postgres -d wspolicy -p 6432 -c " & Chr(34) & "DELETE FROM \" & Chr(34) & "Globals\" & Chr(34) & " WHERE \" & Chr(34) & "Name\" & Chr(34) & "='Manager/EIPClusterID'" & Chr(34), False, True) Then

            If optionOutputLogFile.Checked Then
                AddText("Could not clean the Policy Database.")
            End If
            MsgBox("Could not clean the Policy Database.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Environment.Exit(1)
        End If

        step1 += 1
        ProgressBar1.Value = (step1 / stepNo) * 100

        ' Checked by default only when the file handler found replication hosts.
        If optionMakeStandalone.Checked Then
            UpdateProgressLabel("Setting Policy Broker database to Standalone.")
            If optionOutputLogFile.Checked Then
                AddText("Running Process - " & "bin\pgsetup.exe -m standalone")
            End If


            If Not Run_Process("bin\pgsetup.exe", "-m standalone", False, True) Then

                If optionOutputLogFile.Checked Then
                    AddText("Could not set the Policy Broker to Standalone.")
                End If
                MsgBox("Could not set the Policy Broker to Standalone.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                Environment.Exit(1)
            End If

            step1 += 1
            ProgressBar1.Value = (step1 / stepNo) * 100
        End If

        If optionPrimaryBroker.Checked Then
            UpdateProgressLabel("Setting Primary Policy Broker.")
            If optionOutputLogFile.Checked Then
                ' The log gets a placeholder instead of the password text.
                AddText("Running Process - " & "bin\pgsetup.exe -m primary -w <Synchronization password>")
            End If

            ' Escapes for Windows argument parsing: backslashes before a quote are doubled and the
            ' quote becomes \", e.g. a\"b becomes a\\\"b; the next line doubles trailing
            ' backslashes so they cannot escape the closing quote added below.
            Dim PasswordArgument As String = System.Text.RegularExpressions.Regex.Replace(txtPassword1.Text, "(\\*)""", "$1$1\""")
            PasswordArgument = System.Text.RegularExpressions.Regex.Replace(PasswordArgument, "(\\+)$", "$1$1")
            If Not Run_Process("bin\pgsetup.exe", "-m primary -w " & Chr(34) & PasswordArgument & Chr(34), False, True) Then
                If optionOutputLogFile.Checked Then
                    AddText("Could not set the Primary Policy Broker.")
                End If
                MsgBox("Could not set the Primary Policy Broker.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                Environment.Exit(1)
            End If

            step1 += 1
            ProgressBar1.Value = (step1 / stepNo) * 100
        End If

        ' Returns the database service to Stopped before the full service start below.
        FPPGsc.Stop()
        FPPGsc.WaitForStatus(ServiceControllerStatus.Stopped)

        'Start FP Process
        UpdateProgressLabel("Starting Forcepoint services.")
        If optionOutputLogFile.Checked Then
            AddText("Running Process - " & "WebsenseAdmin.exe start")
        End If
        If Not Run_Process("WebsenseAdmin.exe", "start", False, True) Then
            If optionOutputLogFile.Checked Then
                AddText("Could not start the Forcepoint services.")
            End If
            MsgBox("Could not start the Forcepoint services.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Environment.Exit(1)
        End If

        step1 += 1
        ProgressBar1.Value = (step1 / stepNo) * 100
        UpdateProgressLabel("Import of " & TextBox1.Text & " was successful.")
        MsgBox("Import of " & TextBox1.Text & " was successful.", , "SUCCESS!")

    End Sub

    ''' <summary>
    ''' Each entry gets a bracketed local timestamp; the file appears on first write, but its folder
    ''' must already exist.
    ''' </summary>
    Private Sub AddText(ByVal value As String)
        Dim datetext As String = "[" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "] "
        File.AppendAllText(LogfilePath, datetext & value & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Returns True on exit code 0 and False on any other code; if starting or waiting throws, the
    ''' Catch returns Nothing, and with Read_Output True it returns the captured text instead of
    ''' True.
    ''' </summary>
    Private Function Run_Process(ByVal Process_Name As String, Optional ByVal Process_Arguments As String = vbNullString, Optional ByVal Read_Output As Boolean = False, Optional ByVal Process_Hide As Boolean = False, Optional ByVal Process_TimeOut As Integer = 999999999)
        Try
            Dim Process_Details As New ProcessStartInfo
            Dim Process_Execute As New Process
            Dim Process_Output As String
            Dim Process_OutputErr As String

            Process_Details.FileName = Process_Name
            Process_Details.Arguments = Process_Arguments
            ' CreateNoWindow takes effect because UseShellExecute is False.
            Process_Details.CreateNoWindow = Process_Hide
            Process_Details.UseShellExecute = False
            Process_Details.RedirectStandardOutput = Read_Output
            Process_Details.RedirectStandardError = Read_Output
            Process_Execute.EnableRaisingEvents = True
            Process_Execute.StartInfo = Process_Details
            Process_Execute.Start()
            ' If the timeout elapses first, reading ExitCode throws and the Catch returns Nothing.
            Process_Execute.WaitForExit(Process_TimeOut)
            If Not Process_Execute.ExitCode = 0 Then
                Return False
            End If
            ' Output is read only after the process has exited.
            If Read_Output = True Then
                Process_Output = Process_Execute.StandardOutput.ReadToEnd
                Process_OutputErr = Process_Execute.StandardError.ReadToEnd
                If Process_Output IsNot Nothing Then Return Process_Output
                If Process_OutputErr IsNot Nothing Then Return Process_OutputErr
            End If
        Catch ex As Exception
            Return Nothing
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Passes a zero window handle and relies on the declared defaults for the remaining arguments.
    ''' </summary>
    Public Sub OpenUrl(ByVal strURL As String)
        Call ShellExecute(0, "Open", strURL)
    End Sub

    ''' <summary>
    ''' The password boxes are visible only while primary mode is checked, matching Button2's checks
    ''' on them.
    ''' </summary>
    Private Sub optionPrimaryBroker_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optionPrimaryBroker.CheckedChanged
        If optionPrimaryBroker.Checked Then
            txtPassword1.Visible = True
            txtPassword2.Visible = True
            MsgBox("Please type Primary Policy Broker password into the two text boxes on the right.", MsgBoxStyle.Information, "Primary Policy Broker configuration")

        Else
            txtPassword2.Visible = False
            txtPassword1.Visible = False
        End If

    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click
        OpenUrl("http://www.vendor.example")
    End Sub

    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click
        OpenUrl("http://www.forcepoint.com")
    End Sub

    Private Sub optionMakeStandalone_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optionMakeStandalone.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shown modeless, so the main form stays usable while About is open.
    ''' </summary>
    Private Sub btnAbout_Click(sender As System.Object, e As System.EventArgs) Handles btnAbout.Click
        Dim OpenWindow As New About
        OpenWindow.Show()
        OpenWindow.TopMost = True

    End Sub

End Class
