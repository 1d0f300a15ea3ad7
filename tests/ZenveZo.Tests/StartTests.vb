Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Starts the program or the form on the host, and on a machine without the host's registry
''' entries.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Starts the program itself, which shows the install path in CheckBox1 and writes it to the
    ''' session log.
    ''' </summary>
    <Fact>
    Public Sub StartsOnTheHostAndLogsTheSession()
        ' Deleting the logs folder first makes any log found below come from this run.
        If Directory.Exists(LogsFolder) Then Directory.Delete(LogsFolder, True)
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZenveZo.exe") & """") With {.UseShellExecute = False})
            Dim log As String = ""
            ' Polls up to 300 times at 100 ms, about 30 seconds, until the install path line
            ' appears or the program exits.
            For i = 1 To 300
                If Directory.Exists(LogsFolder) Then log = String.Concat(Directory.GetFiles(LogsFolder).Select(AddressOf File.ReadAllText))
                If log.Contains("software at") Or program.HasExited Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' Read before Kill, so an early exit fails the test instead of being masked by the
            ' kill.
            Dim running As Boolean = Not program.HasExited
            If running Then program.Kill()
            Assert.True(running)
            Assert.Contains("User """ & Environment.UserName & """ initialized import tool.", log)
            ' The install path is expected joined with a backslash.
            Assert.Contains("software at """ & Folder & "\Web Security"".", log)
        End Using
    End Sub

    ''' <summary>
    ''' Mono reads its registry folder once in an application domain, so the form starts in a new
    ''' domain that reads an empty one.
    ''' </summary>
    <Fact>
    Public Sub RefusesANonHost()
        Dim registry As String = Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")
        ' Points the registry at a new, empty temp folder; Finally restores the previous value.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName)
        ' Uses the current domain's setup information, so the new domain resolves assemblies from
        ' the same base folder.
        Dim domain As AppDomain = AppDomain.CreateDomain("non-host", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            domain.DoCallBack(AddressOf StartOnANonHost)
        Finally
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", registry)
            AppDomain.Unload(domain)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the new domain, so Closed here is that domain's own copy of the module's list.
    ''' </summary>
    Private Shared Sub StartOnANonHost()
        Dim form As PDIU = StartForm()
        ' Only one window, titled Error, may have been closed, and the form must already be
        ' disposed.
        Assert.Equal({"Error"}, Closed)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub AboutOpensAboveTheFormAndCloses()
        Using form As PDIU = StartForm()
            form.btnAbout.PerformClick()
            ' Single fails unless exactly one About window is open.
            Dim window As About = Application.OpenForms.OfType(Of About).Single()
            Assert.True(window.Visible)
            Assert.True(window.TopMost)
            Assert.Equal("ZenveZo", window.labelTitle.Text)
            window.btnOK.PerformClick()
            Assert.True(window.IsDisposed)
        End Using
    End Sub

End Class
