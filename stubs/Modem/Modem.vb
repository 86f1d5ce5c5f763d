' Stand-in for the GSM modem (a device this machine lacks). It answers AT commands on one end of a
' pseudo-terminal pair made by socat, whose other end is the port the programs open. Incoming SMS
' are PDU lines appended to the spool file after it starts (service-centre part first, as AT+CMGL
' prints them).
' Usage: Modem.exe <pty> <spool> [imei]
Imports System.IO
Imports System.Text

Module Modem
    Private Class Stored
        Public Index As Integer
        Public Pdu As String
        Public Read As Boolean
    End Class

    Private ReadOnly messages As New List(Of Stored)
    Private spoolPath As String
    Private spoolLines As Integer
    Private nextIndex As Integer = 1
    Private output As FileStream

    Sub Main(ByVal args() As String)
        spoolPath = args(1)
        Dim imei As String = If(args.Length > 2, args(2), "356938035643809")
        If Not File.Exists(spoolPath) Then File.WriteAllText(spoolPath, "")
        spoolLines = File.ReadAllLines(spoolPath).Length
        Dim input As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        output = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
        Dim line As New StringBuilder
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            If b = 10 Then Continue Do
            If b <> 13 Then
                line.Append(ChrW(b))
                Continue Do
            End If
            Dim cmd As String = line.ToString.Trim
            line.Clear()
            If cmd = "" Then Continue Do
            Send(cmd & vbCr)
            Send(Answer(cmd.ToUpperInvariant, imei))
        Loop
    End Sub

    Private Sub Send(ByVal text As String)
        Dim data As Byte() = Encoding.ASCII.GetBytes(text)
        output.Write(data, 0, data.Length)
        output.Flush()
    End Sub

    ' Messages added to the spool since the last command are stored as unread.
    Private Sub TakeSpool()
        Dim lines As String() = File.ReadAllLines(spoolPath)
        For i As Integer = spoolLines To lines.Length - 1
            If lines(i).Trim <> "" Then
                messages.Add(New Stored With {.Index = nextIndex, .Pdu = lines(i).Trim})
                nextIndex += 1
            End If
        Next
        spoolLines = lines.Length
    End Sub

    Private Function Answer(ByVal cmd As String, ByVal imei As String) As String
        Const OK As String = vbCrLf & "OK" & vbCrLf
        Select Case True
            ' A real modem answers AT+CPMS= with a +CPMS: line of storage counts before OK. It
            ' answers AT+CMGL=? with the list of supported states. This stub returns only OK for
            ' both.
            Case cmd.StartsWith("AT+CPMS="), cmd = "AT+CMGL=?"
                Return OK
            Case cmd = "AT+CMGL=0"
                TakeSpool()
                Dim sb As New StringBuilder
                For Each m In messages.Where(Function(x) Not x.Read)
                    Dim tpduLength As Integer = m.Pdu.Length \ 2 - Convert.ToInt32(m.Pdu.Substring(0, 2), 16) - 1
                    sb.Append(vbCrLf & "+CMGL: " & m.Index & ",0,," & tpduLength & vbCrLf & m.Pdu)
                    m.Read = True
                Next
                Return sb.ToString & vbCrLf & OK
            Case cmd = "AT+CMGD=1,2"
                messages.RemoveAll(Function(x) x.Read)
                Return OK
            Case cmd = "AT+CGSN"
                Return vbCrLf & imei & vbCrLf & OK
            Case cmd = "AT+CGMI"
                Return vbCrLf & "Modem stand-in" & vbCrLf & OK
            Case cmd = "AT+CGMR"
                Return vbCrLf & "1.0" & vbCrLf & OK
            Case cmd = "AT+CGMM"
                Return vbCrLf & "GSM modem" & vbCrLf & OK
            Case cmd = "AT+CIMI"
                Return vbCrLf & "420010000000001" & vbCrLf & OK
            Case cmd = "AT+COPS?"
                Return vbCrLf & "+COPS: 0,0,""STANDIN""" & vbCrLf & OK
            Case cmd = "ATI"
                Return vbCrLf & "GSM modem stand-in" & vbCrLf & OK
        End Select
        ' Every command not listed, including a bare AT, gets ERROR here, whereas a real modem
        ' answers AT with OK. The command is always echoed first, because Main sends it back
        ' before the answer.
        Return vbCrLf & "ERROR" & vbCrLf
    End Function
End Module
