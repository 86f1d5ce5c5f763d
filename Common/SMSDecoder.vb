Imports System.Globalization
Imports System.Text

Namespace SMS.Decoder

    ''' <summary>
    ''' A received SMS in PDU mode as AT+CMGL prints it: service-centre address, first octet,
    ''' originating address, PID, DCS, time stamp, user-data length and user data (3GPP 23.040).
    ''' Decoding also sets modSMS's HData, HSender and msgType, which getSmsEn and getSenderEn read.
    ''' </summary>
    Public Class SMSBase
        Public Enum SMSType
            UNKNOWN
            SMS_RECEIVED
            EMS_RECEIVED
        End Enum

        Public SrcAddressValue As String
        Public TP_SCTS As Date
        Public TP_DCS As Integer
        Public TP_UD As String
        Public ie As InfoElement()

        Private Shared Function Octet(ByVal pdu As String, ByVal pos As Integer) As Integer
            Return Integer.Parse(pdu.Substring(pos * 2, 2), NumberStyles.HexNumber)
        End Function

        ' Position (in octets) of the first octet after the service-centre address.
        Private Shared Function FirstOctetPos(ByVal pdu As String) As Integer
            Return Octet(pdu, 0) + 1
        End Function

        Public Shared Function GetSMSType(ByVal pdu As String) As SMSType
            Try
                Dim fo As Integer = Octet(pdu, FirstOctetPos(pdu))
                If (fo And 3) <> 0 Then Return SMSType.UNKNOWN
                If (fo And &H40) <> 0 Then Return SMSType.EMS_RECEIVED
                Return SMSType.SMS_RECEIVED
            Catch
                Return SMSType.UNKNOWN
            End Try
        End Function

        ' Semi-octets swapped in each octet, e.g. "5689" gives "6598"; an F filler is dropped.
        Private Shared Function SwapDigits(ByVal hex As String) As String
            Dim sb As New StringBuilder
            For i As Integer = 0 To hex.Length - 2 Step 2
                sb.Append(hex(i + 1)).Append(hex(i))
            Next
            Return sb.ToString.Replace("F", "").Replace("f", "")
        End Function

        Public Sub New(ByVal pdu As String)
            Dim pos As Integer = FirstOctetPos(pdu)
            Dim fo As Integer = Octet(pdu, pos)
            Dim addrLen As Integer = Octet(pdu, pos + 1)
            Dim addrType As Integer = Octet(pdu, pos + 2)
            Dim addrOctets As Integer = (addrLen + 1) \ 2
            HSender = pdu.Substring((pos + 3) * 2, addrOctets * 2)
            If (addrType And &H70) = &H50 Then
                SrcAddressValue = getSenderEn()
            Else
                SrcAddressValue = SwapDigits(HSender)
            End If
            pos += 3 + addrOctets
            TP_DCS = Octet(pdu, pos + 1)
            Dim ts As String = SwapDigits(pdu.Substring((pos + 2) * 2, 12))
            TP_SCTS = New Date(2000 + CInt(ts.Substring(0, 2)), CInt(ts.Substring(2, 2)), CInt(ts.Substring(4, 2)),
                               CInt(ts.Substring(6, 2)), CInt(ts.Substring(8, 2)), CInt(ts.Substring(10, 2)))
            pos += 2 + 7 + 1
            HData = pdu.Substring(pos * 2)
            msgType = fo And &H40
            Dim udh As Integer = 0
            Dim elements As New List(Of InfoElement)
            If msgType <> 0 Then
                udh = Octet(pdu, pos) + 1
                Dim p As Integer = pos + 1
                Do While p < pos + udh
                    Dim el As New InfoElement
                    el.data = pdu.Substring((p + 2) * 2, Octet(pdu, p + 1) * 2)
                    elements.Add(el)
                    p += 2 + Octet(pdu, p + 1)
                Loop
            End If
            ie = elements.ToArray
            TP_UD = pdu.Substring((pos + udh) * 2)
        End Sub

        ''' <summary>UCS2 hex, four digits a character, to text: "0633" gives "س".</summary>
        Public Function DecodeUnicode(ByVal hex As String) As String
            Dim sb As New StringBuilder
            For i As Integer = 0 To hex.Length - 4 Step 4
                sb.Append(ChrW(Integer.Parse(hex.Substring(i, 4), NumberStyles.HexNumber)))
            Next
            Return sb.ToString
        End Function
    End Class

    ''' <summary>One element of the user-data header: its data as hex.</summary>
    Public Class InfoElement
        Public data As String
    End Class

    Public Class SMS_RECEIVED
        Inherits SMSBase
        Public Sub New(ByVal pdu As String)
            MyBase.New(pdu)
        End Sub
    End Class

    Public Class EMS_RECEIVED
        Inherits SMSBase
        Public Sub New(ByVal pdu As String)
            MyBase.New(pdu)
        End Sub
    End Class
End Namespace
