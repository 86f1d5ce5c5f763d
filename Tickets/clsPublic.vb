' Holds the helper classes of an SMS reader that talks to a GSM modem over a serial port and keeps
' messages in an OleDb database, with a few MySQL helpers. SMS.ReadSMS lists unread PDUs from the
' modem and stores each raw part in HexSms under a message ID with part count and index. It then
' asks the modem to delete read messages, and turns every complete group into a sender, time and
' text row in TxtSMS. When ReadSMS fails, it passes its progress marker and the port to the error
' logger, which appends a report to Error.txt and queries the modem for identity details. Most
' database work goes through the shared GD.Con connection, and DB builds parameterized statements
' from pipe-separated column lists.
Imports Tickets.SMS.Decoder

Public NotInheritable Class clsPublic


    Public Class General
        ''' <summary>
        ''' Fills a list control from pairs written as "value|text" and separated by commas; cmb is
        ''' late-bound, so any control with DataSource, DisplayMember and ValueMember works.
        ''' </summary>
        Friend Shared Sub FillCombo(ByVal str As String, ByVal cmb As Object)
            ' For "1|Red,2|Blue" this gives two rows, ("Red","1") and ("Blue","2"); an item
            ' without "|" makes tmps(1) raise an index error.
            Dim ss = Split(str, ",")
            Dim dt As New DataTable
            dt.Columns.Add("C1")
            dt.Columns.Add("C2")
            For i = 0 To ss.Length - 1
                Dim tmps = Split(ss(i), "|")
                Dim dr = dt.NewRow
                ' The text after "|" goes to C1, which is displayed, and the text before it goes
                ' to C2, which is the bound value.
                dr(0) = tmps(1)
                dr(1) = tmps(0)
                dt.Rows.Add(dr)
            Next
            cmb.DataSource = dt
            cmb.DisplayMember = "C1"
            cmb.ValueMember = "C2"
        End Sub
    End Class
    Public NotInheritable Class Errors
        ''' <summary>
        ''' Appends one report per call and swallows every exception, so logging can never break the
        ''' caller; passing a port adds the modem details from getGSMInformation.
        ''' </summary>
        Public Sub ErrLogger(ByVal errDesc As String,
                            ByVal Errln As Integer,
                            ByVal formName As String,
                            ByVal ModuleName As String,
                            Optional ByVal port As System.IO.Ports.SerialPort = Nothing)
            Dim objStreamWriter As IO.StreamWriter
            Try
                ' The True argument opens Error.txt in append mode next to the executable and
                ' creates it if it is absent.
                objStreamWriter = New IO.StreamWriter(Application.StartupPath & "\" & "Error.txt", True)
                objStreamWriter.WriteLine("Product: تذاكر SMS")
                objStreamWriter.WriteLine("Date: " & Now.ToString)
                objStreamWriter.WriteLine("Windows Edition: " + getWindwsName())
                objStreamWriter.WriteLine("Error Description: " & errDesc)
                objStreamWriter.WriteLine("Error Line: " & Errln.ToString)
                objStreamWriter.WriteLine("Form Name: " & formName)
                objStreamWriter.WriteLine("Module Name: " & ModuleName)
                objStreamWriter.WriteLine("Product Key:" & GD.Key)
                objStreamWriter.WriteLine("Sms UserName:" & GD.SmsUser)
                If port IsNot Nothing Then
                    objStreamWriter.WriteLine(getGSMInformation(port))
                End If
                ' The blank line separates one report from the next in the shared file.
                objStreamWriter.WriteLine()
                objStreamWriter.Close()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Sends each AT query in turn and reads until the accumulated reply ends in OK or ERROR,
        ''' or for at most 5 seconds.
        ''' The return type is Object. Any exception, including one from an ERROR reply that lacks
        ''' the expected lines, falls through the Catch and the result is Nothing, which the logger
        ''' writes as an empty line.
        ''' </summary>
        Private Function getGSMInformation(ByVal port As System.IO.Ports.SerialPort)
            Dim deadline As Date
            Try
                Dim result As String
                Dim imei As String
                Dim imsi As String
                Dim manufacturer As String
                Dim softwareVersion As String
                Dim model As String
                Dim modemName As String
                Dim networkInfo As String
                ' Only the output buffer is cleared, so bytes already waiting on the input side
                ' are read in as part of the first reply.
                port.DiscardOutBuffer()
                port.WriteLine("AT+CGMI" & vbCrLf)
                Dim tempdata As String = ""
                Dim td As String
                deadline = Now.AddSeconds(5)
                ' ReadExisting returns at once with whatever has arrived, so the loop polls until
                ' the trimmed reply ends in OK, ends in ERROR, or the 5-second deadline passes;
                ' "And" evaluates both conditions every pass.
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                ' The reply is split on carriage returns and the third piece is taken as the value
                ' line; a shorter reply raises here and the whole query is abandoned through the
                ' Catch.
                manufacturer = tempdata.Split(vbCr)(2)
                port.DiscardOutBuffer()
                port.WriteLine("AT+CGMR" & vbCrLf)
                tempdata = ""
                deadline = Now.AddSeconds(5)
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                softwareVersion = tempdata.Split(vbCr)(2)
                port.DiscardOutBuffer()
                port.WriteLine("AT+CGMM" & vbCrLf)
                tempdata = ""
                deadline = Now.AddSeconds(5)
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                modemName = tempdata.Split(vbCr)(2)
                port.DiscardOutBuffer()
                port.WriteLine("AT+CGSN" & vbCrLf)
                tempdata = ""
                deadline = Now.AddSeconds(5)
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                imei = tempdata.Split(vbCr)(2)
                port.DiscardOutBuffer()
                port.WriteLine("AT+CIMI" & vbCrLf)
                tempdata = ""
                deadline = Now.AddSeconds(5)
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                imsi = tempdata.Split(vbCr)(2)
                port.DiscardOutBuffer()
                port.WriteLine("AT+COPS?" & vbCrLf)
                tempdata = ""
                deadline = Now.AddSeconds(5)
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                ' In the standard +COPS reply the operator name is the third comma-separated
                ' field, and it keeps its quotation marks.
                networkInfo = tempdata.Split(vbCr)(2).Split(",")(2)
                port.DiscardOutBuffer()
                port.WriteLine("ATI" & vbCrLf)
                tempdata = ""
                deadline = Now.AddSeconds(5)
                While (Right(tempdata.Trim, 2) <> "OK") And Now < deadline
                    td = port.ReadExisting()
                    tempdata += td
                    If Right(tempdata.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                End While
                model = tempdata.Split(vbCr)(2)
                ' Each piece is trimmed to drop the line feeds left by splitting on carriage
                ' return alone.
                result = "Name of manufacturer: " & manufacturer.Trim & vbCrLf
                result += "Model :" & model.Trim & vbCrLf
                result += "Version of the telephone software: " & softwareVersion.Trim & vbCrLf
                result += "Name of telephone : " & modemName.Trim & vbCrLf
                result += "IMEI of the telephone: " & imei.Trim & vbCrLf
                result += "International Mobile Subscriber Identity(IMSI): " & imsi.Trim & vbCrLf
                result += "Network Info: " & networkInfo.Trim
                Return result
            Catch ex As Exception
            End Try

        End Function
        ''' <summary>
        ''' Maps Environment.OSVersion to a display name for the error log; the function returns
        ''' Object, so a path that reaches no Return yields Nothing, which the logger writes as an
        ''' empty name.
        ''' </summary>
        Private Function getWindwsName()
            Dim os As OperatingSystem
            os = Environment.OSVersion
            Dim v As Version = os.Version
            Select Case os.Platform

                Case PlatformID.Win32Windows
                    ' Windows 9x-based; that would be 95-98-ME 
                    Select Case v.Minor
                        Case 0
                            Return "Windows 95"
                        Case 10
                            If (v.Revision.ToString() = "2222A") Then
                                Return "Windows 98 Second Edition"
                            Else
                                Return "Windows 98"
                            End If
                        Case 90
                            Return "Windows Me"
                    End Select
                ' NT versions are matched on major then minor; for example 6.1 gives "Windows 7",
                ' 10.x gives "Unknown", and 6.2 or 5.3 fall out of the inner Select with no
                ' Return.
                Case PlatformID.Win32NT
                    Select Case v.Major
                        Case 3
                            Return "Windows NT 3.51"
                        Case 4
                            Return "Windows NT 4.0"
                        Case 5
                            Select Case v.Minor
                                Case 0
                                    Return "Windows 2000"
                                Case 1
                                    Return "Windows XP"
                                Case 2
                                    Return "Windows Server 2003"
                            End Select
                        Case 6
                            Select Case v.Minor
                                Case 0
                                    Return "Windows Vista"
                                Case 1
                                    Return "Windows 7"
                            End Select
                        Case Else
                            ' Unknown Windows platform 
                            Return "Unknown"

                    End Select
                Case Else

                    Return "Unknown"
            End Select
        End Function
    End Class
    Public Class SMS
        ''' <summary>
        ''' OleDb binds parameters by position, so the four values must stay in the column order of
        ''' TxtSMS: ID, sender, time, text.
        ''' </summary>
        Private Sub saveDTSMS(ByVal indexSMS As Integer, ByVal sender As String, ByVal smsTime As String, ByVal smsText As String)
            Dim SQL = ("insert into TxtSMS Values(@ID,@From,@Time,@Sms)")
            Dim CMD = New OleDb.OleDbCommand(SQL, GD.Con)
            CMD.Parameters.AddWithValue("@ID", indexSMS)
            CMD.Parameters.AddWithValue("@From", sender)
            CMD.Parameters.AddWithValue("@Time", smsTime)
            CMD.Parameters.AddWithValue("@Sms", smsText)
            CMD.ExecuteNonQuery()
        End Sub
        ''' <summary>
        ''' Stores one raw message part; a text of "ERROR" in any letter case is skipped, so a
        ''' failed modem reply never enters HexSms.
        ''' </summary>
        Private Sub saveHexSms(ByVal id As String, ByVal smsText As String, ByVal count As Integer, ByVal index As Integer)
            If UCase(smsText) = "ERROR" Then
                Return
            End If
            Dim SQL = ("insert into HexSms Values(@ID,@SmsCount,@SmsIndx,@Sms)")
            Dim CMD = New OleDb.OleDbCommand(SQL, GD.Con)
            CMD.Parameters.AddWithValue("@ID", id)
            CMD.Parameters.AddWithValue("@SmsCount", count)
            CMD.Parameters.AddWithValue("@SmsIndx", index)
            CMD.Parameters.AddWithValue("@Sms", smsText)
            CMD.ExecuteNonQuery()
        End Sub
        ''' <summary>
        ''' Runs in two phases. First, each unread PDU is stored in HexSms. Second, every message ID
        ''' whose parts are all present is decoded into TxtSMS and removed from HexSms, so partial
        ''' multipart messages wait there for later calls.
        ''' </summary>
        Public Sub ReadSMS(ByVal port As System.IO.Ports.SerialPort, ByVal portData As String, ByRef smsCount As Integer)
            Dim deadline As Date
            ' i is a progress marker only; its last value is logged as the error line, which shows
            ' how far the method got before it failed.
            Dim i As Integer = 1
            Dim index As Integer = 0
            Dim savedCount As Integer
            i = 2
            Try
                i = 3
                portData = ""
                i = 4
                index = 0
                i = 5
                port.DiscardOutBuffer()
                i = 6
                ' Both buffers are cleared so the reply read below belongs only to the list
                ' command.
                port.DiscardInBuffer()
                i = 7
                ' In PDU mode, status 0 of the list command selects received unread messages.
                port.WriteLine("AT+CMGL=0" & vbCrLf)
                i = 8
                portData = ""
                i = 9
                Dim ss As String
                deadline = Now.AddSeconds(5)
                While Right(portData.Trim, 2) <> "OK" And Now < deadline
                    i = 10
                    ss = port.ReadExisting
                    i = 11
                    portData += ss
                    i = 12
                    If Right(portData.Trim, 5) = "ERROR" Then
                        Exit While
                    End If
                    i = 13

                    ' DoEvents keeps the user interface responsive while the loop polls the port.
                    Application.DoEvents()
                    i = 14

                End While
                i = 15
                index = 0
                i = 19
                ' Pieces from index 2 onward are examined; header lines (which contain "+"), blank
                ' lines and the final OK are skipped, leaving the hex PDU lines.
                Dim results = portData.Split(vbCrLf)
                i = 20
                smsCount = 0
                i = 21
                Dim ResultSMS As String = ""
                i = 22
                Dim resultID As String = ""
                i = 23
                For l As Integer = 2 To results.Length - 1
                    i = 24
                    If results(l).Contains("+") Or results(l).Trim = "" Or results(l).Trim = "OK" Then
                        GoTo nextLine

                    End If
                    i = 26
                    Dim result = results(l).Trim
                    i = 27
                    Dim msgType As SMSBase.SMSType
                    msgType = SMSBase.GetSMSType(result)
                    Dim SMS
                    Dim SmsId As String
                    Dim partCount As String
                    Dim SmsIndex As String
                    i = 31
                    Select Case msgType
                        Case SMSBase.SMSType.EMS_RECEIVED
                            i = 32
                            SMS = New EMS_RECEIVED(result)
                            i = 33
                            ' The first information element holds the ID, part count and part
                            ' index in its last characters; for data "A1B20302" the ID is "A1B2",
                            ' the count is "03" and the index is "02".
                            SmsId = Left(SMS.ie(0).data, Len(SMS.ie(0).data) - 4)
                            i = 34
                            partCount = Mid(SMS.ie(0).data, Len(SMS.ie(0).data) - 3, 2)
                            i = 35
                            SmsIndex = Right(SMS.ie(0).data, 2)
                            i = 36
                        Case SMSBase.SMSType.SMS_RECEIVED
                            i = 37
                            Dim SQL = "Select count(*) from HexSms"
                            i = 38
                            Dim CMD As OleDb.OleDbCommand
                            CMD = New OleDb.OleDbCommand(SQL, GD.Con)
                            i = 39
                            ' A single-part message gets a new ID from the current row count; with
                            ' 4 rows in HexSms this gives "RECEIVED5", with one part at index 1.
                            SmsId = "RECEIVED" & (CMD.ExecuteScalar + 1).ToString
                            i = 40
                            partCount = 1
                            i = 41
                            SmsIndex = 1
                            i = 42
                        Case Else
                            ' PDUs of any other type are neither stored nor deleted from the
                            ' modem.
                            GoTo nextLine
                    End Select
                    i = 43
                    saveHexSms(SmsId, result, partCount, SmsIndex)
                    i = 44
                    portData = ""
                    i = 45
                    ' Under the standard delete flag 2, all read and sent messages are removed
                    ' from modem storage whatever the index, which keeps the next listing short.
                    GD.SmsOperat.DeleteReadSMS(port, portData)
                    i = 46
                    portData = ""
nextLine:
                    i = 47


                Next

                i = 48
                i = 49
                ' Each distinct ID is checked on its own, and only groups whose parts have all
                ' arrived are processed.
                Dim SQL1 As String = "Select distinct ID from HexSms"
                i = 50
                Dim CMD1 = New OleDb.OleDbCommand(SQL1, GD.Con)
                i = 51
                Dim DR = CMD1.ExecuteReader()
                i = 54
                While DR.Read()
                    i = 55
                    SQL1 = "select * from HexSms where ID=@ID"
                    i = 56
                    Dim DA As New OleDb.OleDbDataAdapter(SQL1, GD.Con)
                    DA.SelectCommand.Parameters.AddWithValue("@ID", DR("ID"))
                    i = 57
                    Dim DT1 As New DataTable
                    i = 58
                    DA.Fill(DT1)
                    ' The parts are sorted by part index so multipart text is joined in order.
                    DT1.DefaultView.Sort = "SmsIndx" : DT1 = DT1.DefaultView.ToTable
                    i = 59
                    ' The group is complete only when the number of stored rows equals the part
                    ' count recorded in its first row; for example, 2 of 3 parts leaves the group
                    ' in HexSms.
                    If DT1.Rows.Count = Val(DT1.Rows(0).Item("SmsCount")) Then
                        i = 60
                        ' IDs beginning "RECEIVED" were made above for single-part messages and
                        ' are decoded as plain SMS; all other IDs are decoded part by part as EMS.
                        If Left(DT1.Rows(0).Item("ID"), 8) = "RECEIVED" Then
                            i = 61
                            Dim SMS As Object = New SMS_RECEIVED(DT1.Rows(0).Item("Sms"))
                            i = 62
                            ' The combined string is sender, time and text joined by Chr(1), which
                            ' saveResultSMS splits again; non-numeric senders are replaced by
                            ' getSenderEn().
                            If IsNumeric(SMS.SrcAddressValue) Then
                                i = 63
                                ResultSMS = SMS.SrcAddressValue + Chr(1) + SMS.TP_SCTS.ToString() + Chr(1)
                                i = 64
                            Else
                                i = 65
                                ResultSMS = getSenderEn() + Chr(1) + SMS.TP_SCTS.ToString() + Chr(1)
                                i = 66
                            End If
                            i = 67
                            ' A data coding scheme of 8 marks UCS-2 text, which is decoded; every
                            ' other scheme is replaced by the text from getSmsEn().
                            If SMS.TP_DCS = 8 Then
                                i = 68

                                ResultSMS += SMS.DecodeUnicode(SMS.TP_UD)
                                i = 69
                            Else
                                i = 70
                                ResultSMS += getSmsEn()
                                i = 71
                            End If
                            i = 72
                            ' Passing ID as both the column and the key deletes every part of this
                            ' group from HexSms.
                            GD.DB.ExecuteNonQuery("Delete", "HexSms", "ID", DT1.Rows(0).Item("ID"), "ID")

                            i = 73
                        Else
                            i = 74
                            For index = 0 To DT1.Rows.Count - 1
                                i = 75
                                Dim SMS As Object = New EMS_RECEIVED(DT1.Rows(index).Item("Sms"))
                                i = 76
                                If IsNumeric(SMS.SrcAddressValue) Then
                                    i = 77
                                    ' Only the first part sets the sender and time; later parts
                                    ' just append their decoded text.
                                    If index = 0 Then
                                        ResultSMS = SMS.SrcAddressValue + Chr(1) + SMS.TP_SCTS.ToString() + Chr(1)
                                    End If
                                    i = 78
                                Else
                                    i = 79
                                    If index = 0 Then
                                        ResultSMS = getSenderEn() + Chr(1) + SMS.TP_SCTS.ToString() + Chr(1)
                                    End If
                                    i = 80

                                End If
                                i = 81
                                If SMS.TP_DCS = 8 Then
                                    i = 82

                                    ResultSMS += SMS.DecodeUnicode(SMS.TP_UD)
                                    i = 83

                                Else
                                    i = 84
                                    ResultSMS += getSmsEn()
                                    i = 85

                                End If
                                i = 86
                                GD.DB.ExecuteNonQuery("Delete", "HexSms", "ID", DT1.Rows(index).Item("ID"), "ID")
                                i = 87
                            Next
                            i = 88
                        End If
                        i = 89

                        ' savedCount starts at 0 on each call, so TxtSMS rows written in one call
                        ' are numbered 1, 2, 3 in the order the groups are read.
                        savedCount = savedCount + 1
                        i = 90
                        If ResultSMS.Length > 0 Then
                            saveResultSMS(savedCount, ResultSMS)
                        End If
                        i = 91
                        ResultSMS = ""
                        i = 92
                    End If
                    i = 93
                    DT1.Dispose()
                    i = 94
                End While
                i = 95
                DR.Close()
                i = 96
                DR = Nothing
                i = 97
                portData = ""
                i = 98
            Catch ex As Exception
                ' Error 9 is subscript out of range, for example a key or reply shorter than
                ' expected; the empty lists passed here delete from HexSms with no filter,
                ' clearing the table.
                If Err.Number = 9 Then
                    GD.DB.ExecuteNonQuery("Delete", "HexSms", "", "", "")
                End If
                i = 99
                ' The port is passed so the log also records modem details.
                GD.Errors.ErrLogger(ex.Message, i, "clsPublic", "ReadSMS", port)
                i = 100
                ErrorMsgBox(ex.Message, GD.Title, False)
                i = 101
            End Try

        End Sub
        ''' <summary>
        ''' Splits the combined string on Chr(1) and uses only the first three pieces, so text
        ''' containing Chr(1) is cut short at that character.
        ''' </summary>
        Private Sub saveResultSMS(ByVal i As Integer, ByVal result As String)
            If result <> "" Then
                Dim sender = result.Split(Chr(1))(0)
                Dim smsTime = result.Split(Chr(1))(1)
                Dim smsText = result.Split(Chr(1))(2)
                saveDTSMS(i, sender, smsTime, smsText)
            End If
        End Sub
        ''' <summary>
        ''' Sends the delete command and waits up to 5 seconds for OK; an ERROR reply or any
        ''' exception ends the call silently.
        ''' </summary>
        Public Sub DeleteReadSMS(ByVal port As System.IO.Ports.SerialPort, ByVal portData As String)
            Dim deadline As Date
            Try
                portData = ""
                port.DiscardOutBuffer()
                port.DiscardInBuffer()
                port.WriteLine("AT+CMGD=1,2" & vbCrLf)
                Dim ss As String
                deadline = Now.AddSeconds(5)
                While Right(portData.Trim, 2) <> "OK" And Now < deadline
                    ss = port.ReadExisting
                    portData += ss
                    If Right(portData.Trim, 5) = "ERROR" Then
                        Exit Sub
                    End If

                End While
            Catch ex As Exception
            End Try
        End Sub
    End Class
    Friend Class Security
        ''' <summary>
        ''' Encrypts through clsEncryptDecrypt with a fixed key; if that call throws, the empty
        ''' string set first is returned.
        ''' </summary>
        Friend Function EncryptPassword(ByVal Password As String) As String
            Dim i As Integer = 1
            Dim CryptPassword As String = ""
            i = 2
            Dim Key As String = "P@SSW@RD@09"
            i = 3
            Try
                i = 4
                CryptPassword = clsEncryptDecrypt.EncryptPasswordMD5(Password, Key)
                i = 5
            Catch ex As Exception
                i = 6
                Return CryptPassword
            End Try
            i = 8
            Return CryptPassword
        End Function

        ''' <summary>
        ''' Reverses EncryptPassword with the same fixed key, and likewise returns an empty string
        ''' when decryption throws.
        ''' </summary>
        Friend Function DecryptPassword(ByVal Password As String) As String
            Dim i As Integer = 1
            Dim PlainPassword As String = ""
            i = 2
            Dim Key As String = "P@SSW@RD@09"
            i = 3
            Try
                i = 4
                PlainPassword = clsEncryptDecrypt.DecryptPasswordMD5(Password, Key)
                i = 5
            Catch ex As Exception
                i = 6
                Return PlainPassword
            End Try
            i = 8
            Return PlainPassword
        End Function

    End Class
    Friend Class DB

        ''' <summary>
        ''' Returns the next number after the largest value in a column; MAX over an empty table
        ''' gives NULL, so the result is then 1, and otherwise the query runs a second time to add
        ''' 1.
        ''' </summary>
        Public Function GetMax(ByVal tbl As String, ByVal col As String)
            Dim sql As String = "Select max(" + col + ") from " + tbl
            Dim Cmd As New OleDb.OleDbCommand(sql, GD.Con)
            If IsDBNull(Cmd.ExecuteScalar) Then
                Return 1
            Else
                Return Cmd.ExecuteScalar + 1
            End If
        End Function
        Public Function FillDT(ByVal strSql As String) As DataTable
            Dim DT As New DataTable
            Dim DA As New OleDb.OleDbDataAdapter(strSql, GD.Con)
            ' Fill opens GD.Con when it is closed and restores that closed state afterwards.
            DA.Fill(DT)
            Return DT
        End Function
        Public Function FillMySqlDT(ByVal strSql As String) As DataTable
            ' Closing an open connection before opening it again ensures it is always freshly open
            ' here, and it stays open after the fill.
            If GD.ConMySQL.State = ConnectionState.Open Then
                GD.ConMySQL.Close()
            End If
            GD.ConMySQL.Open()
            Dim DT As New DataTable
            Dim DA As New MySql.Data.MySqlClient.MySqlDataAdapter(strSql, GD.ConMySQL)
            DA.Fill(DT)
            Return DT
        End Function
        Public Sub GetDGData(ByVal dg As DataGridView, ByVal strSql As String)
            Dim dt As New DataTable
            dt = FillDT(strSql)
            dg.DataSource = dt
            dg.Refresh()
        End Sub
        ''' <summary>
        ''' Builds an insert, update or delete from pipe-separated column and key lists; operation
        ''' must be exactly "Add", "Update" or "Delete".
        ''' </summary>
        Sub ExecuteNonQuery(ByVal operation As String,
                            ByVal tbl As String,
                            ByVal cols As String,
                            ByVal vals As String,
                            ByVal colPK As String)

            Dim arrCol() As String = cols.Split("|"c)
            Dim arrVal() As String = vals.Split(New Char() {"|"c}, arrCol.Length)
            Dim arrColPK() As String = colPK.Split("|"c)
            Dim sql As String
            Select Case operation
                Case "Add"
                    ' For cols "A|B" this builds "insert into T(A,B) Values(@A,@B)", with one
                    ' parameter per column.
                    sql = "insert into " & tbl & "("
                    For i As Integer = 0 To arrCol.Length - 1
                        sql = sql & arrCol(i)
                        If i < arrCol.Length - 1 Then sql = sql & ","
                    Next
                    sql = sql & ") Values("
                    For i As Integer = 0 To arrCol.Length - 1
                        sql = sql & "@" & arrCol(i)
                        If i < arrCol.Length - 1 Then sql = sql & ","
                    Next
                    sql = sql & ")"
                Case "Update"
                    ' For cols "A|B" and key "ID" this builds "update T set A=@A,B=@B where
                    ' ID=@ID"; the where clause stops at the first empty key name.
                    sql = "update " & tbl & " set "
                    For i As Integer = 0 To arrCol.Length - 1
                        sql = sql & arrCol(i) & "=@" & arrCol(i)
                        If i < arrCol.Length - 1 Then sql = sql & ","
                    Next
                    If arrColPK(0) <> "" Then sql = sql & " where "
                    For i As Integer = 0 To arrColPK.Length - 1
                        If arrColPK(i) = "" Then Exit For
                        sql = sql & arrColPK(i) & "=@" & arrColPK(i)
                        If i < arrColPK.Length - 1 Then sql = sql & " and "
                    Next
                Case "Delete"
                    ' With an empty key list the statement has no where clause and removes all
                    ' rows.
                    sql = "Delete from " & tbl
                    If arrColPK(0) <> "" Then sql = sql & " where "
                    For i As Integer = 0 To arrColPK.Length - 1
                        If arrColPK(0) = "" Then Exit For
                        sql = sql & arrColPK(i) & "=@" & arrColPK(i)
                        If i < arrColPK.Length - 1 Then sql = sql & " and "
                    Next
            End Select
            Dim cmd As New OleDb.OleDbCommand(sql, GD.Con)
            ' Parameters come only from cols and vals, bound by position; the last value keeps any
            ' "|" it holds. For Delete, the key
            ' columns and values must be passed in cols and vals in the same order as colPK, as
            ' ReadSMS does. Empty cols add no parameters.
            For i As Integer = 0 To arrCol.Length - 1
                If arrCol(0) = "" Then Exit For
                cmd.Parameters.AddWithValue("@" & arrCol(i), arrVal(i))
            Next
            cmd.ExecuteNonQuery()
        End Sub
        Sub FillCmbDB(ByVal strSql As String, ByVal cmb As ComboBox, ByVal display As String, ByVal value As String)
            Dim dt = FillDT(strSql)
            cmb.DataSource = dt
            cmb.DisplayMember = display
            cmb.ValueMember = value
        End Sub
        Sub FillCmbDBMySql(ByVal strSql As String, ByVal cmb As ComboBox, ByVal display As String, ByVal value As String)
            Dim dt = FillMySqlDT(strSql)
            cmb.DataSource = dt
            cmb.DisplayMember = display
            cmb.ValueMember = value
        End Sub
        Public Function ExecuteScalar(ByVal strSql As String)
            Dim Cmd As New OleDb.OleDbCommand(strSql, GD.Con)
            Return Cmd.ExecuteScalar
        End Function
        ''' <summary>
        ''' Returns an open reader on a table filtered by equality on each pipe-separated column; an
        ''' empty whereCols selects all rows, and the caller must close the reader.
        ''' </summary>
        Function ExecuteReader(ByVal tbl As String, _
                               ByVal whereCols As String,
                               ByVal whereVals As String,
                               ByVal readFirst As Boolean,
                               ByVal con As OleDb.OleDbConnection)

            Dim arrWhereCol() As String = whereCols.Split("|"c)
            Dim arrWhereVal() As String = whereVals.Split("|"c)
            Dim sql = "Select * from " & tbl
            If arrWhereCol(0) <> "" Then sql = sql & " where "
            For i As Integer = 0 To arrWhereCol.Length - 1
                If arrWhereCol(i) = "" Then Exit For
                sql = sql & arrWhereCol(i) & "=@" & arrWhereCol(i)
                If i < arrWhereCol.Length - 1 Then sql = sql & " and "
            Next
            Dim cmd As New OleDb.OleDbCommand(sql, con)
            For i As Integer = 0 To arrWhereCol.Length - 1
                If arrWhereCol(i) = "" Then Exit For
                cmd.Parameters.AddWithValue("@" & arrWhereCol(i), arrWhereVal(i))
            Next
            Dim dr = cmd.ExecuteReader()
            ' With readFirst the reader is already on the first row, but the result of that Read
            ' is not returned, so an empty result is not reported here.
            If readFirst = True Then dr.Read()
            Return dr
        End Function
        ''' <summary>
        ''' Runs any select on GD.Con and returns the open reader, moved to the first row when read
        ''' is True.
        ''' </summary>
        Function ExecuteSQL(ByVal strSql As String, ByVal read As Boolean)
            Dim cmd As New OleDb.OleDbCommand(strSql, GD.Con)
            Dim dr = cmd.ExecuteReader()
            If read = True Then dr.Read()
            Return dr
        End Function
        ''' <summary>
        ''' Works like ExecuteSQL but on the MySQL connection passed in, which must already be open.
        ''' </summary>
        Function ExecuteMySQL(ByVal strSql As String, ByVal read As Boolean, ByVal con As MySql.Data.MySqlClient.MySqlConnection)
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(strSql, con)
            Dim dr = cmd.ExecuteReader()
            If read = True Then dr.Read()
            Return dr
        End Function
    End Class
End Class
