' Stand-in for the service's Setup.exe, the installer of the DLFaxMail Windows service. Run while
' the service is installed, it removes it; run while it is not, it installs it, Stopped, and
' creates the program's registry key under HKEY_LOCAL_MACHINE if it is missing. The services are
' the state files of the service manager stand-in (ServiceController.vb), in FAXMAILC_SERVICES.
Imports System.IO
Imports Microsoft.Win32

Module Setup

    Sub Main()
        Dim service As String = Path.Combine(Environment.GetEnvironmentVariable("FAXMAILC_SERVICES"), "DLFaxMail")
        If File.Exists(service) Then
            File.Delete(service)
        Else
            File.WriteAllText(service, "Stopped")
            Registry.LocalMachine.CreateSubKey("Software\dalbeRa\Fax2Mail").Close()
        End If
    End Sub

End Module
