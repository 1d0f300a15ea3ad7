' Stand-in of System.ServiceProcess.ServiceController: the host's Windows service can't be had off
' Windows. Start and Stop set the status at once and append the service's name and start or stop
' to calls.log in the working directory.
Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Dim ServiceName As String
        Dim Status As ServiceControllerStatus = ServiceControllerStatus.Stopped

        Public Sub New(ByVal name As String)
            ServiceName = name
        End Sub

        Public Sub Start()
            Status = ServiceControllerStatus.Running
            IO.File.AppendAllText("calls.log", ServiceName & " start" & Environment.NewLine)
        End Sub

        Public Sub [Stop]()
            Status = ServiceControllerStatus.Stopped
            IO.File.AppendAllText("calls.log", ServiceName & " stop" & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' Returns once the status is reached. Like the real one, it has no timeout.
        ''' </summary>
        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus)
            Do Until Status = desiredStatus
                Threading.Thread.Sleep(100)
            Loop
        End Sub
    End Class

End Namespace
