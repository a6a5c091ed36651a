' Stand-in for the Windows service manager (System.ServiceProcess), compiled into faxmailc in
' place of the framework's when the build is not on Windows. Each installed service is a text file
' named after it, holding Running or Stopped, in the folder that FAXMAILC_SERVICES names; no file
' means that the service is not installed.
Imports System.IO

Namespace Global.System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Private serviceName As String
        Private stateFile As String

        Public Sub New(ByVal name As String)
            serviceName = name
            stateFile = Path.Combine(Environment.GetEnvironmentVariable("FAXMAILC_SERVICES"), name)
        End Sub

        Public ReadOnly Property Status() As ServiceControllerStatus
            Get
                If Not File.Exists(stateFile) Then
                    Throw New InvalidOperationException("Service " + serviceName + " was not found on this computer.")
                End If
                Return [Enum].Parse(GetType(ServiceControllerStatus), File.ReadAllText(stateFile).Trim())
            End Get
        End Property

        Public Sub Start()
            SetStatus(ServiceControllerStatus.Running)
        End Sub

        Public Sub [Stop]()
            SetStatus(ServiceControllerStatus.Stopped)
        End Sub

        Private Sub SetStatus(ByVal newStatus As ServiceControllerStatus)
            If Status = newStatus Then
                Throw New InvalidOperationException("Service " + serviceName + " is already " + newStatus.ToString() + ".")
            End If
            File.WriteAllText(stateFile, newStatus.ToString())
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus)
            Do While Status <> desiredStatus
                Threading.Thread.Sleep(100)
            Loop
        End Sub

        Public Sub Close()
        End Sub
    End Class

End Namespace
