Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The stand-in host that stubs/host.sh lays out, and the main form started on it as the program
''' starts it.
''' </summary>
Module Host
    Public ReadOnly Folder As String = Environment.GetEnvironmentVariable("STANDIN_HOST")
    Public ReadOnly InstallFolder As String = Path.Combine(Folder, "Web Security")
    Public ReadOnly LogsFolder As String = Path.Combine(Folder, "GALVELIASystems", "PBItool", "logs")
    ''' <summary>
    ''' The titles of the modal windows (message boxes, the file dialog) that were closed.
    ''' </summary>
    Public ReadOnly Closed As New List(Of String)

    ''' <summary>
    ''' Shows a new main form. A timer closes each modal window that it opens.
    ''' </summary>
    Function StartForm() As PDIU
        Closed.Clear()
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If window.Modal Then
                                            Closed.Add(window.Text)
                                            window.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Dim form As New PDIU
        AddHandler form.Disposed, Sub() closer.Dispose()
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Writes a backup file: the marker line when marked, the version line, and a replication row
    ''' for each address.
    ''' </summary>
    Function WriteBackup(ByVal marked As Boolean, ByVal version As String, ParamArray addresses As String()) As String
        Dim file As String = Path.GetTempFileName()
        Dim lines As New List(Of String)
        If marked Then lines.Add("PGDMP")
        lines.Add("COPY public.""Globals"" (""Name"", ""Value"", ""Description"") FROM stdin;")
        lines.Add("Version" & vbTab & version & vbTab & "\N")
        lines.Add("\.")
        lines.Add("COPY public.""ReplicationSubscribers"" (""Id"", ""Server"", ""Created"", ""ConnInfo"") FROM stdin;")
        For i = 0 To addresses.Length - 1
            lines.Add(i & vbTab & "pb-secondary-" & i & vbTab & "2026-01-05 10:00:00+00" & vbTab & "host=" & addresses(i) & " port=6432 user=replication_user password=s3cret")
        Next
        lines.Add("\.")
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    ''' <summary>
    ''' Clicks Select Policy Backup (the timer closes the dialog) and picks the file as the dialog
    ''' does when its Open button is pressed.
    ''' </summary>
    Sub SelectBackup(ByVal form As PDIU, ByVal file As String)
        form.Button1.PerformClick()
        form.OpenFileDialog1.FileName = file
        GetType(FileDialog).GetMethod("OnFileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form.OpenFileDialog1, {New CancelEventArgs})
    End Sub

    ''' <summary>
    ''' Empties calls.log in the folder, and returns a reader of what is written to it later.
    ''' </summary>
    Function CallsLog(ByVal folder As String) As Func(Of String())
        Dim file As String = Path.Combine(folder, "calls.log")
        IO.File.Delete(file)
        Return Function() If(IO.File.Exists(file), IO.File.ReadAllLines(file), New String() {})
    End Function
End Module
