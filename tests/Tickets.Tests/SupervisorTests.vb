Imports System.IO

''' <summary>The supervisor's check, through the service control stand-in and the real service.</summary>
Public Class SupervisorTests
    Private Shared ReadOnly LockFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SrvcTickets.lock")

    ' The pid of the running service, or 0.
    Friend Shared Function ServicePid() As Integer
        ' Polls 50 times, 200 ms apart, so about ten seconds pass before returning 0.
        For i As Integer = 1 To 50
            Try
                ' A missing file, bad text or gone process throws and counts as one more failed
                ' poll.
                Dim p = Process.GetProcessById(CInt(File.ReadAllText(LockFile).Trim))
                If Not p.HasExited Then Return p.Id
            Catch
            End Try
            Threading.Thread.Sleep(200)
        Next
        Return 0
    End Function

    <Fact>
    Public Sub StartsAStoppedServiceAndLeavesARunningOneAlone()
        ' With the lock gone, any pid found must come from the first check.
        File.Delete(LockFile)
        SupervisorTickets.modMain.chkService()
        Dim pid As Integer = ServicePid()
        Assert.NotEqual(0, pid)
        SupervisorTickets.modMain.chkService()
        ' An unchanged pid shows the second check left the process running.
        Assert.Equal(pid, ServicePid())
        Process.GetProcessById(pid).Kill()
    End Sub
End Class
