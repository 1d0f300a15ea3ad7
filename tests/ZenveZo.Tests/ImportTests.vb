Imports System.IO
Imports Xunit

''' <summary>
''' Drives the main form through a selected backup and the import button, then checks the tool calls
''' that each started tool appends to calls.log in the install folder.
''' </summary>
Public Class ImportTests

    ''' <summary>
    ''' Shared prefix of the two database shell calls that delete a Manager/ global; each assertion
    ''' appends the rest of the name plus the closing quote and bracket.
    ''' </summary>
    Private Const Delete As String = "bin\postgres\bin\psql.exe [-U] [postgres] [-d] [wspolicy] [-p] [6432] [-c] [DELETE FROM ""Globals"" WHERE ""Name""='Manager/"

    <Fact>
    Public Sub ImportsWithEveryOption()
        ' A marked backup of the same version the form reports as installed, with one replication
        ' address.
        Dim file As String = WriteBackup(True, "8.5.4", "10.20.30.41")
        Dim calls As Func(Of String()) = CallsLog(InstallFolder)
        Using form As PDIU = StartForm()
            SelectBackup(form, file)
            form.optionOutputLogFile.Checked = True
            form.optionPrimaryBroker.Checked = True
            ' A quote and a backslash in the password show that the argument reaches the tool
            ' unchanged, and that the log hides it.
            form.txtPassword1.Text = "a""b\"
            form.txtPassword2.Text = "a""b\"
            form.Button2.PerformClick()

            ' Backslash-joined prefix expected in the save call; the pattern then requires a
            ' 14-digit stamp before .pdb.
            Dim backup As String = Folder & "\GALVELIASystems\PBItool\PDBackups\BackupDB-"
            ' Assert.Collection checks the order too: the save comes before the admin stop, then
            ' restore and upgrade, then the policy service starts for the shell deletes and mode
            ' changes and stops again before the admin restart.
            Assert.Collection(calls(),
                Sub(c) Assert.Matches("^bin\\pgsetup\.exe \[--save\] \[" & Text.RegularExpressions.Regex.Escape(backup) & "\d{14}\.pdb\]$", c),
                Sub(c) Assert.Equal("WebsenseAdmin.exe [stop]", c),
                Sub(c) Assert.Equal("bin\pgsetup.exe [--restore] [" & file & "] [--no-clobber]", c),
                Sub(c) Assert.Equal("bin\pgsetup.exe [--upgrade]", c),
                Sub(c) Assert.Equal("WebsensePolicyDB start", c),
                Sub(c) Assert.Equal(Delete & "EIPClusterIP']", c),
                Sub(c) Assert.Equal(Delete & "EIPClusterID']", c),
                Sub(c) Assert.Equal("bin\pgsetup.exe [-m] [standalone]", c),
                Sub(c) Assert.Equal("bin\pgsetup.exe [-m] [primary] [-w] [a""b\]", c),
                Sub(c) Assert.Equal("WebsensePolicyDB stop", c),
                Sub(c) Assert.Equal("WebsenseAdmin.exe [start]", c))

            ' A full bar, the success text and a last closed window titled SUCCESS! together show
            ' that the import ran to its end.
            Assert.Equal(100, form.ProgressBar1.Value)
            Assert.EndsWith("Import of " & file & " was successful.", form.ProgressLabel.Text)
            Assert.Equal("SUCCESS!", Closed.Last())
            ' The lexically last import log is taken as this run's.
            Dim log As String = IO.File.ReadAllText(Directory.GetFiles(LogsFolder, "PBImportLog-*.log").OrderBy(Function(f) f).Last())
            Assert.Contains("Running Process - bin\pgsetup.exe -m primary -w <Synchronization password>", log)
            Assert.Contains("Import of " & file & " was successful.", log)
            ' The password may appear only as the placeholder, never as its plain text.
            Assert.DoesNotContain("a""b\", log)
        End Using
    End Sub

    <Fact>
    Public Sub ImportsWithoutBackupOrModes()
        Dim file As String = WriteBackup(True, "8.5.4")
        Dim calls As Func(Of String()) = CallsLog(InstallFolder)
        Using form As PDIU = StartForm()
            SelectBackup(form, file)
            form.optionDoNotBackup.Checked = True
            form.Button2.PerformClick()

            ' With no addresses and no backup chosen, the save call and both mode calls drop out,
            ' and the rest keep the same order.
            Assert.Equal({"WebsenseAdmin.exe [stop]",
                          "bin\pgsetup.exe [--restore] [" & file & "] [--no-clobber]",
                          "bin\pgsetup.exe [--upgrade]",
                          "WebsensePolicyDB start",
                          Delete & "EIPClusterIP']",
                          Delete & "EIPClusterID']",
                          "WebsensePolicyDB stop",
                          "WebsenseAdmin.exe [start]"}, calls())
            Assert.Equal(100, form.ProgressBar1.Value)
            Assert.Equal("SUCCESS!", Closed.Last())
        End Using
    End Sub

    ''' <summary>
    ''' No file, unequal passwords, an empty password: a message, and nothing runs.
    ''' </summary>
    <Theory>
    <InlineData(False, Nothing, Nothing)>
    <InlineData(True, "secret", "Secret")>
    <InlineData(True, "", "")>
    Public Sub RefusesToImport(ByVal selected As Boolean, ByVal password1 As String, ByVal password2 As String)
        ' Each case must show exactly one message box, counted through Closed, while calls.log
        ' stays empty and the bar stays at zero.
        Dim calls As Func(Of String()) = CallsLog(InstallFolder)
        Using form As PDIU = StartForm()
            ' Without a selection, the first case fails on the missing file before any password is
            ' checked.
            If selected Then SelectBackup(form, WriteBackup(True, "8.5.4"))
            If password1 IsNot Nothing Then
                form.optionPrimaryBroker.Checked = True
                form.txtPassword1.Text = password1
                form.txtPassword2.Text = password2
            End If
            ' Counted just before the click, so windows closed while selecting the file don't
            ' count.
            Dim shown As Integer = Closed.Count
            form.Button2.PerformClick()

            Assert.Equal(shown + 1, Closed.Count)
            Assert.Empty(calls())
            Assert.Equal(0, form.ProgressBar1.Value)
        End Using
    End Sub

    <Fact>
    Public Sub PasswordBoxesFollowThePrimaryOption()
        Using form As PDIU = StartForm()
            Assert.False(form.txtPassword1.Visible Or form.txtPassword2.Visible)
            form.optionPrimaryBroker.Checked = True
            Assert.True(form.txtPassword1.Visible And form.txtPassword2.Visible)
            ' Checking the primary option opens exactly one modal window, which the timer closes.
            Assert.Equal(1, Closed.Count)
            form.optionPrimaryBroker.Checked = False
            Assert.False(form.txtPassword1.Visible Or form.txtPassword2.Visible)
        End Using
    End Sub

End Class
