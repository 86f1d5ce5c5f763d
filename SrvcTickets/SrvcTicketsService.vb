Imports System.ServiceProcess

''' <summary>
''' The Windows service "SrvcTickets": at start it runs startup(), which opens the local database,
''' reads Settings, opens the modem and starts the timers.
''' </summary>
Public Class SrvcTicketsService
    Inherits ServiceBase

    Public Sub New()
        ServiceName = "SrvcTickets"
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        startup()
    End Sub

    Shared Sub Main()
        ServiceBase.Run(New SrvcTicketsService)
    End Sub
End Class
