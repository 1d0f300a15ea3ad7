' Stand-in of the host's command-line tools (the backup and restore tool, the service tool and the
' database shell), which can't be had here. stubs/host.sh lays it out under each of their names.
' Each call appends to calls.log in the working directory the name it was started under and each
' argument in brackets. --save FILE copies the stand-in's policy database to FILE, --restore FILE
' copies FILE over it, and a FILE that isn't there fails with exit code 1. Every other call succeeds.
Imports System.IO

Module HostTools
    Const PolicyDatabase As String = "policydb.pdb"

    Function Main(ByVal args As String()) As Integer
        ' The name as the host calls it: the path from the working directory, with backslashes.
        Dim started As String = Path.GetFullPath(Environment.GetCommandLineArgs()(0))
        Dim name As String = started.Replace(Environment.CurrentDirectory & Path.DirectorySeparatorChar, "").Replace(Path.DirectorySeparatorChar, "\"c)
        File.AppendAllText("calls.log", name & String.Concat(args.Select(Function(a) " [" & a & "]")) & Environment.NewLine)

        If args.Length < 2 Then Return 0
        Select Case args(0)
            Case "--save"
                File.Copy(PolicyDatabase, args(1), True)
            Case "--restore"
                If Not File.Exists(args(1)) Then Return 1
                File.Copy(args(1), PolicyDatabase, True)
        End Select
        Return 0
    End Function
End Module
