Imports Xunit

''' <summary>
''' Checks what a selected backup fills in: the path box, the version label, the status text and the
''' standalone option.
''' </summary>
Public Class SelectTests

    <Theory>
    <InlineData("8.5.4", "Database from version 8.5.4.   Installed software version 8.5.4 installed.")>
    <InlineData("8.5.3", "If you import this database, it will be upgraded to 8.5.4.")>
    Public Sub SelectsABackupWithItsVersionAndReplicationAddresses(ByVal version As String, ByVal versionLine As String)
        ' Two addresses, so the status text must list them comma-joined inside brackets.
        Dim file As String = WriteBackup(True, version, "10.20.30.41", "10.20.30.42")
        Using form As PDIU = StartForm()
            SelectBackup(form, file)
            Assert.Equal(file, form.TextBox1.Text)
            Assert.Equal("Database from version " & version & ".   Installed software version 8.5.4 installed.", form.labelPBVersion.Text)
            Assert.Contains(versionLine, form.ProgressLabel.Text)
            Assert.Contains("[10.20.30.41,10.20.30.42]", form.ProgressLabel.Text)
            Assert.True(form.optionMakeStandalone.Enabled)
            Assert.True(form.optionMakeStandalone.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ANewFileReplacesTheAddressesOfTheLast()
        Using form As PDIU = StartForm()
            SelectBackup(form, WriteBackup(True, "8.5.4", "10.20.30.41", "10.20.30.42"))
            SelectBackup(form, WriteBackup(True, "8.5.4"))
            Assert.DoesNotContain("10.20.30.4", form.ProgressLabel.Text)
            ' With no addresses, the standalone option is disabled and unchecked.
            Assert.False(form.optionMakeStandalone.Enabled)
            Assert.False(form.optionMakeStandalone.Checked)
            SelectBackup(form, WriteBackup(True, "8.5.4", "10.20.30.43"))
            Assert.Contains("[10.20.30.43]", form.ProgressLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RefusesAFileWithoutTheMarker()
        Using form As PDIU = StartForm()
            SelectBackup(form, WriteBackup(False, "8.5.4", "10.20.30.41"))
            ' An unmarked file leaves the path box and the version label empty.
            Assert.Equal("", form.TextBox1.Text)
            Assert.Equal("", form.labelPBVersion.Text)
            ' The timer closed two windows: the file dialog and one message box.
            Assert.Equal(2, Closed.Count)
            Assert.Contains("Selected file is not a", form.ProgressLabel.Text)
        End Using
    End Sub

End Class
