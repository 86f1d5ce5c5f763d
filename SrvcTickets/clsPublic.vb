Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.IO
Imports System.Windows.Forms
Imports MSXML2
Imports SMSDecoder = SrvcTickets.SMS.Decoder

''' <summary>
''' Gathers the service's helpers as nested classes around one main path, ReadSMS. ReadSMS pulls PDU
''' lines from the modem over a serial port, stages them in the HexSms table, decodes complete
''' messages with the SMS.Decoder classes and stores them in TxtSMS. The staging and storing go
''' through the DB helpers, which build OleDb statements on the connection GD.con; that connection
''' must be open before any of them run. Errors are appended to Error.txt together with
''' identification details read back from the modem on the same port. Passwords and settings pass
''' through Security, which applies clsEncryptDecrypt with a fixed key.
''' </summary>
Public NotInheritable Class clsPublic

    '#############################################################
    '#############################################################
    '=============================================================
    '===================Begin Public General====================
    '=============================================================
    '#############################################################
    '#############################################################

    Public Class General
        ''' <summary>
        ''' Each comma-separated item is written as value|display, so "1|One,2|Two" gives two rows
        ''' shown as One and Two, with values 1 and 2. cmb is late-bound, so any control that has
        ''' DataSource, DisplayMember and ValueMember will work. An item with no pipe throws when
        ''' arr2(1) is read.
        ''' </summary>
        Friend Shared Sub FillCombo(ByVal str As String, ByVal cmb As Object)

            Dim arr As String() = Split(str, ",")
            Dim DT As New DataTable
            DT.Columns.Add("C1")
            DT.Columns.Add("C2")
            For i As Integer = 0 To arr.Length - 1
                Dim arr2 As String() = Split(arr(i), "|")
                Dim DR As DataRow = DT.NewRow

                'This code to fill combo box from a string that has the syntax(string,specialChar,string,specialChar,string,specialChar ... etc), the string is split into a datatable with two columns
                DR(0) = arr2(1)
                DR(1) = arr2(0)

                DT.Rows.Add(DR)
            Next

            'Fill combo from the datatable, combobox here is parameter
            cmb.DataSource = DT
            cmb.DisplayMember = "C1"
            cmb.ValueMember = "C2"
        End Sub
    End Class


    '#############################################################
    '#############################################################
    '=============================================================
    '===================End Public General====================
    '=============================================================
    '#############################################################
    '#############################################################

    '#############################################################
    '#############################################################
    '=============================================================
    '===================Begin Public Error(s)=====================
    '=============================================================
    '#############################################################
    '#############################################################
    Public NotInheritable Class Errors
        ''' <summary>
        ''' Appends one block per call to Error.txt beside the executable, with a blank line after
        ''' each block to keep entries apart. Querying the modem can hold the call for up to 5
        ''' seconds when the modem is silent. Every exception is swallowed inside the Try, including
        ''' one from a locked or unwritable file, so logging never raises to the caller.
        ''' </summary>
        Public Sub ErrLogger( _
                   ByVal errDesc As String, _
                   ByVal Errln As Integer, _
                   ByVal formName As String, _
                   ByVal ModuleName As String, _
                   ByVal port As IO.Ports.SerialPort)
            '############################################################################################
            'Purpose: To generate error log file
            'Receive: Error description, Error line and Module name
            'Return : Error log file
            '############################################################################################
            Try
                Dim sw As New StreamWriter(Application.StartupPath & "\Error.txt", True)
                sw.WriteLine("Product: تذاكر SMS")
                sw.WriteLine("Date: " & Now.ToString)
                sw.WriteLine("Windows Edition: " + getWindwsName())
                sw.WriteLine("Error Description: " & errDesc)
                sw.WriteLine("Error Line: " & Errln.ToString)
                sw.WriteLine("Form Name: " & formName)
                sw.WriteLine("Module Name: " & ModuleName)
                ' After a failed modem query getGSMInformation gives Nothing, and WriteLine writes
                ' that as an empty line.
                sw.WriteLine(getGSMInformation(port))
                sw.WriteLine()
                sw.Close()

            Catch

            End Try
        End Sub
        ''' <summary>
        ''' Sends seven identification commands one after another on the port. Each waits up to 5
        ''' seconds for a reply that ends in OK or ERROR. A failure at any step jumps to the catch,
        ''' which drops the values gathered so far and leaves the function returning Nothing.
        ''' </summary>
        Private Function getGSMInformation(ByVal port As IO.Ports.SerialPort)
            Dim deadline As Date
            Dim str As String, name As String, imei As String, tmp As String, imsi As String, model As String, _
            Manufact As String, Version As String, telname As String, networkinfo As String
            Try
                port.DiscardOutBuffer()
                port.WriteLine("AT+CGMI" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                ' Polls ReadExisting until the trimmed reply ends in OK or ERROR, or until 5
                ' seconds pass; the loop spins without sleeping between reads.
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                ' Takes the third piece of the reply, split on carriage returns, as the answer. A
                ' reply with fewer pieces throws IndexOutOfRange and ends the whole query in the
                ' catch.
                Manufact = tmp.Split(vbCr)(2)

                port.DiscardOutBuffer()
                port.WriteLine("AT+CGMR" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                Version = tmp.Split(vbCr)(2)

                port.DiscardOutBuffer()
                port.WriteLine("AT+CGMM" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                telname = tmp.Split(vbCr)(2)

                port.DiscardOutBuffer()
                port.WriteLine("AT+CGSN" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                imei = tmp.Split(vbCr)(2)

                port.DiscardOutBuffer()
                port.WriteLine("AT+CIMI" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                imsi = tmp.Split(vbCr)(2)

                port.DiscardOutBuffer()
                port.WriteLine("AT+COPS?" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                ' From the +COPS reply line it takes the third comma field, the operator name; in
                ' alphanumeric form the name is still in quotes. A reply that names no operator
                ' has fewer fields and throws.
                networkinfo = tmp.Split(vbCr)(2).Split(",")(2)

                port.DiscardOutBuffer()
                port.WriteLine("ATI" & vbCrLf)
                tmp = ""
                deadline = Now.AddSeconds(5)
                Do Until Right(tmp.Trim, 2) = "OK" Or Now > deadline
                    str = port.ReadExisting
                    tmp += str
                    If Right(tmp.Trim, 5) = "ERROR" Then Exit Do
                Loop
                model = tmp.Split(vbCr)(2)

                ' Trim on each value strips the line feeds and spaces left over from splitting on
                ' carriage returns alone.
                getGSMInformation = "Name of manufacturer: " & Manufact.Trim & vbCrLf & "Model :" & model.Trim & vbCrLf & "Version of the telephone software: " & Version.Trim & vbCrLf & _
                                    "Name of telephone : " & telname.Trim & vbCrLf & "IMEI of the telephone: " & imei.Trim & vbCrLf & "International Mobile Subscriber Identity(IMSI): " & imsi.Trim & vbCrLf & "Network Info: " & networkinfo.Trim
            Catch ex As Exception


            End Try
        End Function

        ''' <summary>
        ''' Maps the platform and the major and minor numbers of Environment.OSVersion to a display
        ''' name for the log.
        ''' </summary>
        Private Function getWindwsName()

            Dim os As OperatingSystem = Environment.OSVersion

            Select Case os.Platform

                Case PlatformID.Win32Windows

                    Select Case os.Version.Minor

                        Case 0
                            Return "Windows 95"

                        Case 10

                            If os.Version.Revision.ToString() = "2222A" Then
                                Return "Windows 98 Second Edition"
                            Else
                                Return "Windows 98"
                            End If

                        Case 90
                            Return "Windows Me"

                    End Select

                Case PlatformID.Win32NT

                    Select Case os.Version.Major

                        Case 3
                            Return "Windows NT 3.51"

                        Case 4
                            Return "Windows NT 4.0"

                        Case 5

                            Select Case os.Version.Minor

                                Case 0
                                    Return "Windows 2000"

                                Case 1
                                    Return "Windows XP"

                                Case 2
                                    Return "Windows Server 2003"

                            End Select


                        ' For version 6 only minors 0 and 1 are named. An unmatched minor here or
                        ' under major 5 or Win32Windows leaves every Select without a Return, and
                        ' the function then gives Nothing. A major of 10 reaches Case Else and
                        ' gives Unknown.
                        Case 6

                            Select Case os.Version.Minor

                                Case 0
                                    Return "Windows Vista"
                                Case 1
                                    Return "Windows 7"

                            End Select

                        Case Else
                            Return "Unknown"

                    End Select

                Case Else
                    Return "Unknown"

            End Select

        End Function
    End Class

    '#############################################################
    '#############################################################
    '=============================================================
    '===================End Public Error(s)=====================
    '=============================================================
    '#############################################################
    '#############################################################

    '#############################################################
    '#############################################################
    '=============================================================
    '===================Public SMS Function=====================
    '=============================================================
    '#############################################################
    '#############################################################
    Public Class SMS
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Inserts by column position, so TxtSMS must have its columns in the order ID, sender,
        ''' time, text. OleDb binds the named placeholders by position, not by name.
        ''' </summary>
        Private Sub saveDTSMS(ByVal indexSMS As Integer, ByVal sender As String, ByVal smsTime As String, ByVal sms As String)

            Dim strSql As String = "insert into TxtSMS Values(@ID,@From,@Time,@Sms)"

            Dim cmd As New OleDbCommand(strSql, GD.con)
            cmd.Parameters.AddWithValue("@ID", indexSMS)
            cmd.Parameters.AddWithValue("@From", sender)
            cmd.Parameters.AddWithValue("@Time", smsTime)
            cmd.Parameters.AddWithValue("@Sms", sms)

            cmd.ExecuteNonQuery()

        End Sub


        ''' <summary>
        ''' Stages one PDU part under its message ID, together with the part count and this part's
        ''' index; a line that is only ERROR is not stored. The rows stay in HexSms until every part
        ''' of that ID is present.
        ''' </summary>
        Private Sub saveHexSms(ByVal id As String, ByVal sms As String, ByVal count As Integer, ByVal index As Integer)
            If UCase(sms) = "ERROR" Then Exit Sub
            Dim strSql As String = "insert into HexSms Values(@ID,@SmsCount,@SmsIndx,@Sms)"

            Dim cmd As New OleDbCommand(strSql, GD.con)
            cmd.Parameters.AddWithValue("@ID", id)
            cmd.Parameters.AddWithValue("@SmsCount", count)
            cmd.Parameters.AddWithValue("@SmsIndx", index)
            cmd.Parameters.AddWithValue("@Sms", sms)
            cmd.ExecuteNonQuery()

        End Sub

        ''' <summary>
        ''' Works in two passes. First it stages each PDU line listed by the modem in HexSms and
        ''' clears read messages from the SIM. Then it decodes and joins each staged ID whose parts
        ''' are all present, writes it through saveResultSMS and removes its rows. smsCount returns
        ''' the number of messages completed in this call. portData is passed by value, so the
        ''' caller never sees the modem text collected here.
        ''' </summary>
        Public Sub ReadSMS(ByVal port As IO.Ports.SerialPort, ByVal portData As String, ByRef smsCount As Integer)
            Dim deadline As Date
            Dim count As Integer = 0
            Try

                portData = ""
                count = 0
                port.DiscardOutBuffer()
                port.DiscardInBuffer()

                ' In PDU mode status 0 requests received unread messages. Listing them marks them
                ' read, and DeleteReadSMS depends on that.
                port.WriteLine("AT+CMGL=0" + vbCrLf)


                portData = ""


                deadline = Now.AddSeconds(5)
                ' Same polling as in getGSMInformation, except that it calls DoEvents on each
                ' pass.
                Do Until Right(portData.Trim, 2) = "OK" Or Now > deadline
                    Dim str As String = port.ReadExisting
                    portData += str
                    If Right(portData.Trim, 5) = "ERROR" Then Exit Do
                    System.Windows.Forms.Application.DoEvents()
                Loop

                Dim smsIdVal As String
                Dim smsCountVal As String
                Dim smsIndexVal As String
                Dim smsPdu As String = ""
                Dim strSql As String
                Dim cmd As OleDbCommand

                count = 0

                Dim arrResult() As String = portData.Split(vbCrLf)
                smsCount = 0
                Dim tmpHexSMS As String = "", tmpResultSMS As String = ""
                For idx = 2 To arrResult.Length - 1 'First element of index 0 is command AT~~ .... etc. Second element is empty and last element is OK

                    ' Header lines such as +CMGL entries, blank lines and the final OK are
                    ' skipped, and any other line is taken as a PDU. A PDU is pure hex, so it
                    ' never contains a plus sign.
                    If arrResult(idx).Contains("+") Or arrResult(idx).Trim = "" Or arrResult(idx).Trim = "OK" Then
                        'Do nothing
                    Else

                        smsPdu = arrResult(idx).Trim
                        ' GetSMSType reads the first octet after the service-centre address. A
                        ' message type other than deliver gives UNKNOWN and the line is skipped. A
                        ' set user-data-header bit marks the line as one part of a concatenated
                        ' message.
                        Select Case SMSDecoder.SMSBase.GetSMSType(smsPdu)
                            Case SMSDecoder.SMSBase.SMSType.EMS_RECEIVED

                                Dim obj As Object = New SMSDecoder.EMS_RECEIVED(smsPdu)
                                ' The data of the first header element ends with two hex digits of
                                ' part count and two of part index, and everything before them is
                                ' the reference. Data "A30201" gives ID "A3", count "02" and index
                                ' "01". Only ie(0) is read, so the concatenation element must be
                                ' the first element in the header.
                                smsIdVal = Left(obj.ie(0).data, Len(obj.ie(0).data) - 4)
                                smsCountVal = Mid(obj.ie(0).data, Len(obj.ie(0).data) - 3, 2)
                                smsIndexVal = Right(obj.ie(0).data, 2)


                            Case SMSDecoder.SMSBase.SMSType.SMS_RECEIVED
                                strSql = "Select count(*) from HexSms"
                                cmd = New OleDbCommand(strSql, GD.con)
                                ' A single message gets a new ID from the current HexSms row
                                ' count: with 4 rows staged it becomes "RECEIVED5". The second
                                ' pass uses the RECEIVED prefix to tell single messages from
                                ' multipart ones.
                                smsIdVal = "RECEIVED" & (cmd.ExecuteScalar + 1).ToString
                                smsCountVal = 1
                                smsIndexVal = 1
                            Case Else
                                Continue For
                        End Select

                        ' The call converts the string count and index, for example "02" and "01",
                        ' to Integers.
                        saveHexSms(smsIdVal, smsPdu, smsCountVal, smsIndexVal)
                        portData = ""
                        ' AT+CMGD=1,2 removes every read message from the SIM. The whole listing
                        ' is already held in arrResult, so later iterations still see their PDUs.
                        GD.smsOperat.DeleteReadSMS(port, portData)
                        portData = ""
                    End If
                Next

                Dim reader As OleDbDataReader
                strSql = "Select distinct ID from HexSms"
                cmd = New OleDbCommand(strSql, GD.con)
                reader = cmd.ExecuteReader
                Dim msg As Object

                Do While reader.Read

                    strSql = "select * from HexSms where ID=@ID"
                    Dim da As New OleDbDataAdapter(strSql, GD.con)
                    da.SelectCommand.Parameters.AddWithValue("@ID", reader("ID"))
                    Dim dtTmp As New DataTable
                    da.Fill(dtTmp)
                    ' Sorting by SmsIndx puts the parts in order, so their texts are appended in
                    ' sequence; ToTable turns the sorted view into the table read below.
                    dtTmp.DefaultView.Sort = "SmsIndx" : dtTmp = dtTmp.DefaultView.ToTable
                    ' Only complete IDs are assembled. With SmsCount 3 and only two rows staged,
                    ' the ID stays in HexSms for a later call.
                    If dtTmp.Rows.Count = Val(dtTmp.Rows(0)("SmsCount")) Then

                        If Left(dtTmp.Rows(0)("ID"), 8) = "RECEIVED" Then

                            ' getSenderEn and getSmsEn below read the state this constructor
                            ' leaves behind, so they must stay after it and before the next
                            ' decoder is built.
                            msg = New SMSDecoder.SMS_RECEIVED(dtTmp.Rows(0)("Sms"))

                            ' @ Getting Operator number from SMS, if service saved in Operator SMS Center 
                            If IsNumeric(msg.SrcAddressValue) Then
                                ' The result text is sender, Chr(1), time stamp, Chr(1), message
                                ' text; saveResultSMS splits it on Chr(1).
                                tmpResultSMS = msg.SrcAddressValue + Chr(1) + msg.TP_SCTS.ToString + Chr(1)
                            Else
                                tmpResultSMS = getSenderEn() & Chr(1) & msg.TP_SCTS.ToString & Chr(1)
                            End If

                            ' DCS 8 is UCS2, which is decoded at four hex digits per character
                            ' from TP_UD; any other value goes through getSmsEn.
                            If msg.TP_DCS = 8 Then

                                tmpResultSMS += msg.DecodeUnicode(msg.TP_UD)

                            Else
                                tmpResultSMS += getSmsEn()
                            End If
                            ' With cols "ID", vals set to the ID and key "ID", this builds "Delete
                            ' from HexSms where ID=@ID" bound to the message ID.
                            GD.DB.ExecuteNonQuery("Delete", "HexSms", "ID", dtTmp.Rows(0)("ID"), "ID")

                        Else

                            ' Parts are decoded in SmsIndx order. Only part 0 sets the sender and
                            ' the time, and each part appends its own text.
                            For idx = 0 To dtTmp.Rows.Count - 1
                                msg = New SMSDecoder.EMS_RECEIVED(dtTmp.Rows(idx)("Sms"))

                                ' @ Getting Operator number from SMS, if service saved in Operator SMS Center 
                                If IsNumeric(msg.SrcAddressValue) Then
                                    If idx = 0 Then tmpResultSMS = msg.SrcAddressValue + Chr(1) + msg.TP_SCTS.ToString + Chr(1)
                                Else
                                    If idx = 0 Then tmpResultSMS = getSenderEn() & Chr(1) & msg.TP_SCTS.ToString & Chr(1)
                                End If

                                If msg.TP_DCS = 8 Then

                                    tmpResultSMS += msg.DecodeUnicode(msg.TP_UD)

                                Else
                                    tmpResultSMS += getSmsEn()
                                End If
                                ' Every row shares the ID, so the delete on the first pass removes
                                ' all parts and later passes match nothing; the rows are already
                                ' held in dtTmp.
                                GD.DB.ExecuteNonQuery("Delete", "HexSms", "ID", dtTmp.Rows(idx)("ID"), "ID")
                            Next
                        End If

                        ' count numbers the completed messages from 1 in each call and becomes the
                        ' TxtSMS ID.
                        count += 1
                        If tmpResultSMS.Length > 0 Then
                            saveResultSMS(count, tmpResultSMS)
                        End If
                        tmpResultSMS = ""

                    End If
                    dtTmp.Dispose()
                Loop
                reader.Close()
                reader = Nothing
                smsCount = count
                portData = ""

            Catch ex As Exception

                ' Error 9 is Visual Basic's subscript-out-of-range, raised by a bad index such as
                ' a malformed PDU or header. In that case every staged row is deleted, so the next
                ' call starts with an empty HexSms.
                If Err.Number = 9 Then
                    ' Empty cols and key give a plain "Delete from HexSms" with no parameters.
                    GD.DB.ExecuteNonQuery("Delete", "HexSms", "", "", "")
                End If

                GD.errors.ErrLogger(ex.Message, Erl, "clsPublic", "ReadSMS", port)

            End Try

        End Sub
        ''' <summary>
        ''' Splits the Chr(1)-joined result into sender, time and text. The time is parsed by CDate
        ''' in the current culture and rewritten as dd/MM/yyyy HH:mm:ss under en-US. Only the third
        ''' piece is kept as text, so anything after a further Chr(1) is dropped.
        ''' </summary>
        Private Sub saveResultSMS(ByVal i As Integer, ByVal result As String)


            Dim From As String, smsTime As String, sms As String
            If result <> "" Then
                From = result.Split(Chr(1))(0)
                smsTime = CDate(result.Split(Chr(1))(1)).ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.CreateSpecificCulture("en-us"))
                sms = result.Split(Chr(1))(2)


                saveDTSMS(i, From, smsTime, sms)
            End If
        End Sub
        ''' <summary>
        ''' With delete flag 2 the index 1 is ignored: all read messages are removed and unread ones
        ''' stay. The method stops on ERROR, after 5 seconds or on any exception, and reports none
        ''' of them.
        ''' </summary>
        Public Sub DeleteReadSMS(ByVal port As IO.Ports.SerialPort, ByVal portData As String)
            Dim deadline As Date
            Try
                portData = ""

                port.DiscardOutBuffer()
                port.DiscardInBuffer()
                port.WriteLine("AT+CMGD=1,2" + vbCrLf)


                deadline = Now.AddSeconds(5)
                Do Until Right(portData.Trim, 2) = "OK" Or Now > deadline
                    Dim str As String = port.ReadExisting
                    portData += str
                    If Right(portData.Trim, 5) = "ERROR" Then Exit Sub

                Loop
            Catch ex As Exception
            End Try
        End Sub

    End Class

    '#############################################################
    '#############################################################
    '=============================================================
    '===================End Public SMS Function=====================
    '=============================================================
    '#############################################################
    '#############################################################

    '#############################################################
    '#############################################################
    '=============================================================
    '===================Begin Public Security=====================
    '=============================================================
    '#############################################################
    '#############################################################
    Friend Class Security

        ''' <summary>
        ''' Encrypts through clsEncryptDecrypt under the fixed key in strPass, giving Base64 text
        ''' that DecryptPassword reverses. Any failure gives an empty string.
        ''' </summary>
        Friend Function EncryptPassword(ByVal Password As String) As String
            Dim step_no As Integer = 1
            Dim Encryptpass As String = ""
            Dim strPass As String
            step_no = 2
            strPass = "P@SSW@RD@09"
            step_no = 3
            Try

                step_no = 4
                Encryptpass = clsEncryptDecrypt.EncryptPasswordMD5(Password, strPass)
                step_no = 5
            Catch ex As Exception
                step_no = 6
                Return Encryptpass
            End Try
            step_no = 8
            Return Encryptpass

        End Function
        ''' <summary>
        ''' Reverses EncryptPassword. Input that is not valid Base64, or was not made with the same
        ''' key, throws inside and gives an empty string.
        ''' </summary>
        Friend Function DecryptPassword(ByVal Password As String) As String
            Dim step_no As Integer = 1
            Dim decryptPass As String = ""
            Dim strPass As String
            step_no = 2
            strPass = "P@SSW@RD@09"
            step_no = 3
            Try

                step_no = 4
                decryptPass = clsEncryptDecrypt.DecryptPasswordMD5(Password, strPass)
                step_no = 5
            Catch ex As Exception
                step_no = 6
                Return decryptPass

            End Try
            step_no = 8
            Return decryptPass

        End Function


    End Class


    '#############################################################
    '#############################################################
    '=============================================================
    '===================End Public Security=====================
    '=============================================================
    '#############################################################
    '#############################################################

    Friend Class DB


        ''' <summary>
        ''' Gives the next value for a numeric column: max plus 1, or 1 when the table is empty and
        ''' max is DBNull. A max of 7 gives 8. The query runs twice, once for the test and once for
        ''' the value, and tbl and col go straight into the SQL text.
        ''' </summary>
        Public Function GetMax(ByVal tbl As String, ByVal col As String)
            Dim strSql As String = "Select max(" & col & ") from " & tbl
            Dim cmd As New OleDbCommand(strSql, GD.con)
            If IsDBNull(cmd.ExecuteScalar) Then
                Return 1
            Else
                Return cmd.ExecuteScalar + 1
            End If

        End Function
        Public Function FillDT(ByVal strSql As String) As DataTable

            Dim dt As New DataTable
            Dim da As New OleDbDataAdapter(strSql, GD.con)
            da.Fill(dt)
            Return dt

        End Function
        ''' <summary>
        ''' Fills the table from a MySQL connection passed in by the caller; on any error the
        ''' function falls through and returns Nothing.
        ''' </summary>
        Public Function FillMySqlDT(ByVal strSql As String, ByVal con As MySql.Data.MySqlClient.MySqlConnection) As DataTable
            Try
                Dim dt As New DataTable
                Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter(strSql, con)
                da.Fill(dt)
                Return dt
            Catch ex As Exception

            End Try

        End Function
        Public Sub GetDGData(ByVal dg As DataGridView, ByVal strSql As String)

            Dim dt As New DataTable
            dt = FillDT(strSql)
            dg.DataSource = dt
            dg.Refresh()

        End Sub

        Public Sub ExecuteNonQuery(ByVal operation As String, _
       ByVal tbl As String, Optional ByVal cols As String = "", _
       Optional ByVal vals As String = "", Optional ByVal colPK As String = "")
            Dim cols_arr As String() = cols.Split("|")
            ' The split is capped at the number of columns, so the last value keeps any further
            ' pipes: vals "a|b|c" for two columns gives "a" and "b|c".
            Dim vals_arr As String() = vals.Split(New Char() {"|"c}, cols_arr.Length)
            Dim colPk_arr As String() = colPK.Split("|")
            Dim strSql As String = ""
            Select Case operation
                Case "Add"
                    strSql = "insert into " & tbl & "("
                    For idx = 0 To cols_arr.Length - 1
                        strSql += cols_arr(idx)
                        If idx < cols_arr.Length - 1 Then strSql += ","
                    Next
                    strSql += ") Values("
                    For idx = 0 To cols_arr.Length - 1
                        strSql += "@" & cols_arr(idx)
                        If idx < cols_arr.Length - 1 Then strSql += ","
                    Next

                    strSql += ")"

                Case "Update"
                    strSql = "update " & tbl & " set "
                    For idx = 0 To cols_arr.Length - 1
                        strSql += cols_arr(idx) & "=@" & cols_arr(idx)
                        If idx < cols_arr.Length - 1 Then strSql += ","
                    Next
                    ' An empty colPK adds no where clause, so the update applies to every row.
                    If colPk_arr(0) <> "" Then
                        strSql += " where "
                    End If
                    For idx = 0 To colPk_arr.Length - 1
                        If colPk_arr(idx) = "" Then
                            Exit For
                        Else
                            strSql += colPk_arr(idx) & "=@" & colPk_arr(idx)
                            If idx < colPk_arr.Length - 1 Then strSql += " and "
                        End If
                    Next

                Case "Delete"
                    strSql = "Delete from " & tbl
                    ' An empty colPK deletes every row of the table.
                    If colPk_arr(0) <> "" Then
                        strSql += " where "
                    End If

                    For idx = 0 To colPk_arr.Length - 1
                        If colPk_arr(0) = "" Then
                            Exit For
                        Else
                            strSql += colPk_arr(idx) & "=@" & colPk_arr(idx)
                            If idx < colPk_arr.Length - 1 Then strSql += " and "
                        End If
                    Next

            End Select
            Dim cmd As New OleDbCommand(strSql, GD.con)

            For idx = 0 To cols_arr.Length - 1
                ' With empty cols no parameter is bound, as in the whole-table delete used by
                ' ReadSMS.
                If cols_arr(0) = "" Then Exit For
                cmd.Parameters.AddWithValue("@" & cols_arr(idx), vals_arr(idx))
            Next

            cmd.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Builds the same SQL as ExecuteNonQuery but runs it on a new MySQL connection, opened by
        ''' openConMySql and closed after the statement.
        ''' </summary>
        Public Sub ExecuteNonQueryMySql(ByVal operation As String, _
       ByVal tbl As String, ByVal cols As String, _
       ByVal vals As String, ByVal colPK As String)
            Dim cols_arr As String() = cols.Split("|")
            Dim vals_arr As String() = vals.Split(New Char() {"|"c}, cols_arr.Length)
            Dim colPk_arr As String() = colPK.Split("|")
            Dim strSql As String = ""
            Select Case operation
                Case "Add"
                    strSql = "insert into " & tbl & "("
                    For idx = 0 To cols_arr.Length - 1
                        strSql += cols_arr(idx)
                        If idx < cols_arr.Length - 1 Then strSql += ","
                    Next
                    strSql += ") Values("
                    For idx = 0 To cols_arr.Length - 1
                        strSql += "@" & cols_arr(idx)
                        If idx < cols_arr.Length - 1 Then strSql += ","
                    Next

                    strSql += ")"

                Case "Update"
                    strSql = "update " & tbl & " set "
                    For idx = 0 To cols_arr.Length - 1
                        strSql += cols_arr(idx) & "=@" & cols_arr(idx)
                        If idx < cols_arr.Length - 1 Then strSql += ","
                    Next
                    If colPk_arr(0) <> "" Then
                        strSql += " where "
                    End If
                    For idx = 0 To colPk_arr.Length - 1
                        If colPk_arr(idx) = "" Then
                            Exit For
                        Else
                            strSql += colPk_arr(idx) & "=@" & colPk_arr(idx)
                            If idx < colPk_arr.Length - 1 Then strSql += " and "
                        End If
                    Next

                Case "Delete"
                    strSql = "Delete from " & tbl
                    If colPk_arr(0) <> "" Then
                        strSql += " where "
                    End If

                    For idx = 0 To colPk_arr.Length - 1
                        If colPk_arr(0) = "" Then
                            Exit For
                        Else
                            strSql += colPk_arr(idx) & "=@" & colPk_arr(idx)
                            If idx < colPk_arr.Length - 1 Then strSql += " and "
                        End If
                    Next

            End Select
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand, con As MySql.Data.MySqlClient.MySqlConnection
            con = New MySql.Data.MySqlClient.MySqlConnection
            openConMySql(con)
            cmd = New MySql.Data.MySqlClient.MySqlCommand(strSql, con)

            For idx = 0 To cols_arr.Length - 1
                If cols_arr(0) = "" Then Exit For
                cmd.Parameters.AddWithValue("@" & cols_arr(idx), vals_arr(idx))
            Next

            cmd.ExecuteNonQuery()
            con.Close()
        End Sub

        Public Sub FillCmbDB(ByVal strSql As String, ByVal cmb As ComboBox, ByVal display As String, ByVal value As String)
            Dim DT As DataTable
            DT = FillDT(strSql)
            cmb.DataSource = DT
            cmb.DisplayMember = display
            cmb.ValueMember = value
        End Sub
        Public Sub FillCmbDBMySql(ByVal strSql As String, ByVal cmb As ComboBox, ByVal display As String, ByVal value As String, ByVal con As MySql.Data.MySqlClient.MySqlConnection)
            Dim DT As DataTable
            Try
                DT = FillMySqlDT(strSql, con)
                cmb.DataSource = DT
                cmb.DisplayMember = display
                cmb.ValueMember = value
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Runs any SQL text and returns the first column of the first row, or Nothing when there
        ''' are no rows.
        ''' </summary>
        Public Function ExecuteScalar(ByVal strSql As String)
            Dim cmd As New OleDbCommand(strSql, GD.con)
            Return cmd.ExecuteScalar

        End Function
        Public Function ExecuteReader(ByVal tbl As String, Optional ByVal whereCols As String = "", Optional ByVal whereVals As String = "", Optional ByVal readFirst As Boolean = False)

            'Parameters: tbl table name, whereCols column names and whereVals values separated by |.

            'Purpose: Execute reader based on where clause parameters.

            'Return : OleDbDataReader 

            Dim whereCols_arr As String() = whereCols.Split("|")
            Dim whereVals_arr As String() = whereVals.Split("|")
            Dim strSql As String = "Select * from " & tbl
            If whereCols_arr(0) <> "" Then
                strSql += " where "
            End If
            For idx = 0 To whereCols_arr.Length - 1
                If whereCols_arr(idx) = "" Then
                    Exit For
                Else
                    strSql += whereCols_arr(idx) & "=@" & whereCols_arr(idx)
                    If idx < whereCols_arr.Length - 1 Then strSql += " and "
                End If
            Next
            Dim cmd As New OleDbCommand(strSql, GD.con)
            For idx = 0 To whereCols_arr.Length - 1
                If whereCols_arr(idx) = "" Then Exit For
                cmd.Parameters.AddWithValue("@" & whereCols_arr(idx), whereVals_arr(idx))
            Next
            Dim reader As OleDbDataReader = cmd.ExecuteReader
            If readFirst Then reader.Read()
            Return reader
        End Function

        ''' <summary>
        ''' Returns an open reader for raw SQL, optionally advanced to the first row; on an error it
        ''' returns Nothing.
        ''' </summary>
        Public Function ExecuteSQL(ByVal strSql As String, ByVal read As Boolean)
            Try
                Dim cmd As New OleDbCommand(strSql, GD.con)

                Dim reader As OleDbDataReader = cmd.ExecuteReader
                If read Then reader.Read()
                Return reader
            Catch ex As Exception
            End Try
        End Function
        ''' <summary>
        ''' CommandBehavior.CloseConnection ties con to the reader, so closing the reader also
        ''' closes the connection. Without a con the command fails and Nothing is returned.
        ''' </summary>
        Public Function ExecuteMySQL(ByVal strSql As String, Optional ByVal read As Boolean = False, Optional ByVal con As MySql.Data.MySqlClient.MySqlConnection = Nothing)
            Try
                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(strSql, con)

                Dim reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If read Then reader.Read()
                Return reader
            Catch ex As Exception

            End Try
        End Function

    End Class


End Class
