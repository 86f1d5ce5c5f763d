' Stand-in for the Windows service control manager, which this machine lacks (Mono's
' ServiceController throws NotImplemented). Only the members the programs call. A service named N is
' N.exe beside the programs, run by Debian's mono-service from the copy of mono-service.exe there
' (so that its Application.StartupPath is that folder), in that folder, with the lock file N.lock:
' the pid in the lock file answers Status, and Stop ends that pid. The environment passes on.
Imports System.IO

Namespace Global.System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Private ReadOnly name As String
        Private ReadOnly folder As String = Path.GetDirectoryName(New Uri(GetType(ServiceController).Assembly.CodeBase).LocalPath)

        Public Sub New(ByVal name As String)
            Me.name = name
        End Sub

        Private ReadOnly Property LockFile As String
            Get
                Return Path.Combine(folder, name & ".lock")
            End Get
        End Property

        Private Function Running() As Process
            Try
                Dim p As Process = Process.GetProcessById(CInt(File.ReadAllText(LockFile).Trim))
                If Not p.HasExited Then Return p
            Catch
            End Try
            Return Nothing
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Return If(Running() Is Nothing, ServiceControllerStatus.Stopped, ServiceControllerStatus.Running)
            End Get
        End Property

        Public Sub Start()
            If Running() IsNot Nothing Then Throw New InvalidOperationException(name & " is already running.")
            File.Delete(LockFile)
            Dim info As New ProcessStartInfo("mono", "mono-service.exe -d:""" & folder & """ -l:""" & LockFile & """ " & name & ".exe")
            info.WorkingDirectory = folder
            info.UseShellExecute = False
            Process.Start(info)
        End Sub

        Public Sub [Stop]()
            Dim p As Process = Running()
            If p Is Nothing Then Throw New InvalidOperationException(name & " is not running.")
            p.Kill()
            p.WaitForExit()
            File.Delete(LockFile)
        End Sub
    End Class
End Namespace
