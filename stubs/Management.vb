' Stand-in for WMI (System.Management), which this machine lacks (Mono: NotImplemented). Only the
' members the client calls: the query "Win32_POTSModem" answers one object per modem device Linux
' shows (/dev/ttyACM*, /dev/ttyUSB*), with AttachedTo the device path and Name a readable name.
Imports System.IO

Namespace Global.System.Management

    Public Class PropertyData
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ManagementObject
        Public ReadOnly Property Properties As New List(Of PropertyData)

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Properties.First(Function(p) p.Name = name).Value
            End Get
        End Property
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly query As String

        Public Sub New(ByVal query As String)
            Me.query = query
        End Sub

        Public Function [Get]() As List(Of ManagementObject)
            Dim found As New List(Of ManagementObject)
            If query.IndexOf("Win32_POTSModem", StringComparison.OrdinalIgnoreCase) < 0 Then Return found
            For Each dev In Directory.GetFiles("/dev", "ttyACM*").Concat(Directory.GetFiles("/dev", "ttyUSB*")).OrderBy(Function(d) d)
                Dim modem As New ManagementObject
                modem.Properties.Add(New PropertyData With {.Name = "AttachedTo", .Value = dev})
                modem.Properties.Add(New PropertyData With {.Name = "Name", .Value = "USB modem (" & Path.GetFileName(dev) & ")"})
                found.Add(modem)
            Next
            Return found
        End Function
    End Class
End Namespace
