Imports System.ServiceProcess

''' <summary>
''' Keeps the "SrvcTickets" service running: the client starts this program, closeSupervisorSMS ends
''' it. It has no window; every few seconds it starts the service when it is stopped.
''' </summary>
Module modMain

    Sub Main()
        Do
            chkService()
            Threading.Thread.Sleep(10000)
        Loop
    End Sub

    Friend Sub chkService()
        Try
            Dim sc As New ServiceController("SrvcTickets")
            If sc.Status = ServiceControllerStatus.Stopped Then sc.Start()
        Catch ex As Exception
        End Try
    End Sub

End Module
