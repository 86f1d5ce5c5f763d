Imports clsPublic
Imports System.Threading
Imports System.Globalization
Imports System.Text
Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Forms
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Net

''' <summary>
''' Runs a background SMS service around a GSM modem on a serial port, a local Access database of
''' settings and message queues, and a MySQL billing and support database. startup opens the Access
''' file, then readSettings loads the configuration, opens the modem and, when a Settings row
''' exists, starts four thread-pool timers. These timers pull received messages from the modem into
''' Inbox, answer Inbox messages and announce ticket replies, send notices about payments and new or
''' overdue invoices, and push every queued OutBox row through an HTTP gateway. Generated messages
''' only reach customers through the OutBox table written by SaveOutBox. Progress through MySQL
''' tables is kept as high-water ids in Settings, and all shared state lives in GD.
''' </summary>
Module modMain
    ''' <summary>
    ''' Shared state for the module. It is filled by startup and readSettings, then read and updated
    ''' by the timer callbacks on thread-pool threads.
    ''' </summary>
    Structure GlobalData
        ''' <summary>
        ''' Access connection to Tickets.mdb, opened once in startup and never closed here.
        ''' </summary>
        Public con As System.Data.OleDb.OleDbConnection
        Public DB As DB
        Public security As clsPublic.Security
        Public errors As Errors
        Public smsOperat As clsPublic.SMS
        Public gl As General
        Public smsUser As String
        Public smsPass As String
        Public smsSender As String
        ''' <summary>
        ''' COM port name assigned to SPort.PortName in openPort; empty when the Settings value is
        ''' NULL.
        ''' </summary>
        Public port As String
        ''' <summary>
        ''' Minutes between OutBox send passes. readSettings multiplies it by 60000 for the timer
        ''' period, and it defaults to 1.
        ''' </summary>
        Public reSendOutBox As Integer
        ''' <summary>
        ''' Seconds between modem reads. The ticket timer uses 15 times this interval.
        ''' </summary>
        Public receiveSMS As Integer
        Public version As String
        ''' <summary>
        ''' Signature appended to every generated message. readSettings stores it with a leading
        ''' space.
        ''' </summary>
        Public EndSMS As String
        Public SPort As IO.Ports.SerialPort
        Public tmrReadSMS As Threading.Timer
        Public tmrInvoice As Threading.Timer
        Public tmrOpenTicket As Threading.Timer
        Public tmrReSendOutBox As Threading.Timer
        ''' <summary>
        ''' PortConnect and PortSupport are mirrored into the Settings table by UpdatePortState
        ''' after every change.
        ''' </summary>
        Public PortConnect As Boolean
        Public PortSupport As Boolean
        Public domain As String
        ''' <summary>
        ''' In-memory copy of knowledge-base ids, categories and titles, loaded once at startup and
        ''' searched by getReply.
        ''' </summary>
        Public dtReply As DataTable
        ''' <summary>
        ''' When FieldChk is True, mobile numbers come from custom field FieldNo in
        ''' tblcustomfieldsvalues instead of tblclients.phonenumber. Every client lookup branches on
        ''' it.
        ''' </summary>
        Public FieldChk As Boolean
        Public FieldNo As Integer
        Public DBUsrName As String
        Public DBUsrPass As String
        Public DBName As String
        Public DBHost As String
        Public tcktPassword As String
        Public tcktUserName As String
    End Structure
    Public GD As GlobalData

    ''' <summary>
    ''' Order matters here. The culture is fixed first, and the Access connection must be open
    ''' before readSettings because every setting, including the MySQL credentials, comes from it.
    ''' readSettings must finish before getDomain and getTblTicketPredefinedReplies, which both
    ''' connect to MySQL with those credentials. A failure in con.Open happens outside the Try, so
    ''' it reaches the caller.
    ''' </summary>
    Friend Sub startup()
        GD.SPort = New System.IO.Ports.SerialPort
        GD.smsOperat = New clsPublic.SMS
        GD.DB = New DB
        GD.errors = New clsPublic.Errors
        GD.security = New clsPublic.Security
        ' Switching to en-US with a dd/MM/yyyy short-date pattern makes date text independent of
        ' the machine's regional settings.
        My.Application.ChangeCulture("en-US")
        Dim objDateTimeFormat As DateTimeFormatInfo = My.Application.Culture.DateTimeFormat
        objDateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        GD.con = New OleDb.OleDbConnection
        ' The database file is expected next to the executable. The appended option points Jet at
        ' the system.mdw workgroup file.
        GD.con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Tickets.mdb"
        With GD.con
            .ConnectionString &= ";Jet OLEDB:System Database=system.mdw;"
        End With
        GD.con.Open()
        Try
            readSettings()
            GD.domain = getDomain()
            getTblTicketPredefinedReplies()
            ' openPort closes an open port before reconfiguring it, so each call starts a fresh
            ' modem session.
            openPort()
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "Startup", GD.SPort)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the SystemURL value from tblconfiguration, decoded from its blob form, or "" when no
    ''' row exists. On an exception it logs the error and falls off the end, so the Object result is
    ''' Nothing.
    ''' </summary>
    Friend Function getDomain()
        Try
            Dim conMS As New MySqlClient.MySqlConnection
            openConMySql(conMS)

            Dim strsql As String = "Select * from tblconfiguration where setting='SystemURL'"
            Dim tbl As New DataTable
            tbl = GD.DB.FillMySqlDT(strsql, conMS)
            If tbl.Rows.Count > 0 Then
                Dim val As String = convertBloB(tbl.Rows(0).Item("value"))
                Return val
            End If
            Return ""
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "getDomain", GD.SPort)
        End Try
    End Function
    ''' <summary>
    ''' The connection is passed ByRef and closed first if open, so a reused connection gets a
    ''' rebuilt string. Errors are only logged, which leaves the connection closed for the caller to
    ''' run into.
    ''' </summary>
    Friend Sub openConMySql(ByRef con As MySqlClient.MySqlConnection)
        Try
            If con.State = ConnectionState.Open Then con.Close()
            con.ConnectionString = "DATABASE=" & GD.DBName & ";SERVER= " & GD.DBHost & ";user id=" & GD.DBUsrName
            con.ConnectionString &= ";password=" & GD.DBUsrPass
            ' The port is fixed at 3306. Allow Zero Datetime lets zero dates be read instead of
            ' raising conversion errors.
            con.ConnectionString &= ";port=3306;charset=utf8;Max Pool Size=100;Allow Zero Datetime=true"
            con.Open()
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "openConMySql", GD.SPort)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the single Settings row into GD, applying defaults for missing optional columns, then
    ''' opens the modem and creates the timers. Fields are read right after HasRows with no Read
    ''' call, so the positioned row comes from ExecuteReader's last argument.
    ''' </summary>
    Friend Sub readSettings()
        Try
            Dim rr As OleDb.OleDbDataReader
            rr = GD.DB.ExecuteReader("Settings", , , True)
            If rr.HasRows Then
                GD.smsUser = rr("SmsUser")
                ' Both stored passwords are encrypted and are decrypted through clsPublic.Security
                ' before use.
                If Not IsDBNull(rr("SmsPass")) Then GD.smsPass = GD.security.DecryptPassword(rr("SmsPass"))
                If Not IsDBNull(rr("SmsSender")) Then GD.smsSender = rr("SmsSender")
                If Not IsDBNull(rr("ReSendOutBox")) Then
                    GD.reSendOutBox = rr("ReSendOutBox")
                Else
                    GD.reSendOutBox = 1
                End If
                If Not IsDBNull(rr("Port")) Then
                    GD.port = rr("Port")
                Else
                    GD.port = ""
                End If
                If Not IsDBNull(rr("ReceiveSMS")) Then
                    GD.receiveSMS = rr("ReceiveSMS")
                Else
                    GD.receiveSMS = 5
                End If
                If Not IsDBNull(rr("Version")) Then
                    GD.version = rr("Version")
                End If
                If Not IsDBNull(rr("EndSMS")) Then
                    ' The leading space separates the signature from whatever text it is appended
                    ' to.
                    GD.EndSMS = " " + rr("EndSMS")
                End If
                If Not IsDBNull(rr("DBUsrName")) Then GD.DBUsrName = rr("DBUsrName")
                If Not IsDBNull(rr("DBUsrPass")) Then GD.DBUsrPass = GD.security.DecryptPassword(rr("DBUsrPass"))
                If Not IsDBNull(rr("DBName")) Then GD.DBName = rr("DBName")
                If Not IsDBNull(rr("DBHost")) Then GD.DBHost = rr("DBHost")
                GD.FieldChk = rr("FieldChk")
                If Not IsDBNull(rr("FieldNo")) Then GD.FieldNo = rr("FieldNo")
                If Not IsDBNull(rr("TcktUserName")) Then GD.tcktUserName = rr("TcktUserName")
                If Not IsDBNull(rr("TcktPassword")) Then GD.tcktPassword = rr("TcktPassword")
                openPort()
                Dim TimerCallback As TimerCallback = AddressOf tmrReadSMS_Tick
                ' Timers are created only in this branch. With the default receiveSMS of 5, modem
                ' reads run every 5000 ms, ticket handling every 75000 ms, invoice checks every
                ' 60000 ms, and OutBox sending every 60000 ms when reSendOutBox is 1. Each timer
                ' fires on the thread pool regardless of whether the previous callback has
                ' finished.
                GD.tmrReadSMS = New System.Threading.Timer(TimerCallback, Nothing, GD.receiveSMS * 1000, GD.receiveSMS * 1000)
                TimerCallback = AddressOf tmrOpenTicket_Tick
                GD.tmrOpenTicket = New System.Threading.Timer(TimerCallback, Nothing, GD.receiveSMS * 15000, GD.receiveSMS * 15000)
                TimerCallback = AddressOf tmrInvoice_Tick
                GD.tmrInvoice = New System.Threading.Timer(TimerCallback, Nothing, 60000, 60000)
                TimerCallback = AddressOf tmrReSendOutBox_Tick
                GD.tmrReSendOutBox = New System.Threading.Timer(TimerCallback, Nothing, GD.reSendOutBox * 60000, GD.reSendOutBox * 60000)
            Else
                GD.tcktPassword = ""
                GD.tcktUserName = ""
                GD.smsUser = "mobile"
                GD.smsPass = "<SMS_PASSWORD>"
                GD.smsSender = "evtelor"
                GD.reSendOutBox = 1
                GD.port = "Com1"
                GD.receiveSMS = 5
                GD.FieldChk = False
                GD.FieldNo = 0
            End If
            rr.Close()
            rr = Nothing
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "readSettings", GD.SPort)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the modem at 115200 baud, 8N1, ASCII, and selects SIM storage. It then calls
    ''' chkSupportAT to record whether message listing works. On any exception it marks the port
    ''' disconnected, and chkSupportAT then records no support.
    ''' </summary>
    Friend Sub openPort()
        Dim deadline As Date
        Try
            ' SerialPort refuses a PortName change while open, so the port is closed before it is
            ' reconfigured.
            If GD.SPort.IsOpen And Not GD.SPort Is Nothing Then GD.SPort.Close()
            With GD.SPort
                .DataBits = 8
                .BaudRate = 115200
                .Parity = Parity.None
                .PortName = GD.port
                .StopBits = StopBits.One
                .Encoding = System.Text.Encoding.ASCII
                .Open()
                GD.PortConnect = True
                UpdatePortState()
                Dim strRrecieve As String
                Dim strTemp As String
                strRrecieve = ""
                .DiscardOutBuffer()
                .DiscardInBuffer()
                ' AT+CPMS with "SM" three times selects SIM memory for reading, writing and
                ' receiving, so later message reads use the SIM store.
                .WriteLine(("AT+CPMS=" & Chr(34) & "SM" & Chr(34) & "," & Chr(34) & "SM" & Chr(34) & "," & Chr(34) & "SM" & Chr(34)) + vbCrLf)
                deadline = Now.AddSeconds(5)
                ' Polls ReadExisting until the trimmed reply ends with OK or ERROR, or until 5
                ' seconds pass. The reply text only ends the wait and is not inspected further.
                Do While Not Right(strRrecieve.Trim, 2) = "OK" And Now < deadline
                    strTemp = .ReadExisting
                    strRrecieve &= strTemp
                    If Right(strRrecieve.Trim, 5) = "ERROR" Then Exit Do
                Loop
            End With
            ' Both the success path and the Catch path reach chkSupportAT, so PortSupport always
            ' reflects the latest open attempt.
            chkSupportAT()
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "openPort", GD.SPort)
            GD.PortConnect = False
            chkSupportAT()
            UpdatePortState()
        End Try
    End Sub
    ''' <summary>
    ''' Writes both flags to Settings, joined with '|' in field order. On Error Resume Next keeps a
    ''' failed write from interrupting port handling.
    ''' </summary>
    Friend Sub UpdatePortState()
        On Error Resume Next
        GD.DB.ExecuteNonQuery("Update", "Settings", "PortConnect|PortSupport", Val(GD.PortConnect).ToString & "|" & Val(GD.PortSupport).ToString)
    End Sub
    ''' <summary>
    ''' Sends the AT+CMGL=? test command and sets PortSupport from the reply: True on OK, False on
    ''' ERROR. If neither arrives within 5 seconds, the old value is kept and nothing is written. A
    ''' closed port sets PortSupport to False.
    ''' </summary>
    Private Sub chkSupportAT()
        Dim deadline As Date
        On Error Resume Next
        Dim strRrecieve As String = ""
        Dim strTemp As String
        With GD.SPort
            .DiscardOutBuffer()
            .DiscardInBuffer()
            If GD.PortConnect Then
                .DiscardOutBuffer()
                .DiscardInBuffer()
                .WriteLine("AT+CMGL=?" + vbCrLf)
                strRrecieve = ""
                deadline = Now.AddSeconds(5)
                Do While Not Right(strRrecieve.Trim, 2) = "OK" And Now < deadline
                    strTemp = .ReadExisting
                    strRrecieve &= strTemp
                    If Right(strRrecieve.Trim, 5) = "ERROR" Then
                        GD.PortSupport = False
                        UpdatePortState()
                        Exit Do
                    ElseIf Right(strRrecieve.Trim, 2) = "OK" Then
                        GD.PortSupport = True
                        UpdatePortState()
                        Exit Do
                    End If
                Loop
            Else
                GD.PortSupport = False
                UpdatePortState()
            End If
            ' Buffers are cleared at the end so the next command starts without leftover modem
            ' output.
            strRrecieve = ""
            .DiscardOutBuffer()
            .DiscardInBuffer()
        End With
    End Sub
    ''' <summary>
    ''' Reopens the modem on every tick and gives up quietly if it is not open. ReadSMS runs against
    ''' the port, then every row in TxtSMS is copied into Inbox with a fresh ID from GetMax, and
    ''' TxtSMS is emptied.
    ''' </summary>
    Private Sub tmrReadSMS_Tick()
        Try
            openPort()
            If Not GD.SPort.IsOpen Then Exit Sub
            Dim strDB As String = ""
            Dim intNO As Integer
            GD.smsOperat.ReadSMS(GD.SPort, strDB, intNO)
            Dim rr As OleDb.OleDbDataReader
            rr = GD.DB.ExecuteReader("TxtSMS")
            Do While rr.Read
                Dim id As Integer
                id = GD.DB.GetMax("Inbox", "ID")
                Dim userMobile As String
                userMobile = rr("From")
                Dim msg As String
                msg = rr("Sms")
                Dim sendDate As String
                sendDate = rr("Time")
                GD.DB.ExecuteNonQuery("Add", "Inbox", "ID|MobileNo|MsgDate|Msg", id.ToString & "|" & userMobile & "|" & sendDate & "|" & msg)
            Loop
            ' The delete comes after the loop, so an exception while copying leaves TxtSMS intact
            ' for the next tick.
            GD.DB.ExecuteNonQuery("Delete", "TxtSMS")
            rr.Close()
            rr = Nothing
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "tmrReadSMS", GD.SPort)
        End Try
    End Sub
    ''' <summary>
    ''' Sends a payment notice for each new tblaccounts row, using the MaxPay high-water id in
    ''' Settings. When MaxPay is 0, only the newest account row is fetched, so a first run notifies
    ''' one payment and sets the baseline. Afterwards, every row with a higher ID is handled. It
    ''' returns True after a full pass, and Nothing after a logged exception.
    ''' </summary>
    Private Function InvoicePay()
        Try
            Dim rrMS As MySqlDataReader, rr As OleDb.OleDbDataReader, maxID As Integer
            Dim conMySQL As New MySqlConnection
            openConMySql(conMySQL)
            rr = GD.DB.ExecuteSQL("Select * from Settings", True)
            If rr.HasRows Then
                If IsDBNull(rr("MaxPay")) Then
                    maxID = 0
                Else
                    maxID = rr("MaxPay")
                End If
                If Val(maxID) = 0 Then
                    rrMS = GD.DB.ExecuteMySQL("Select * from tblaccounts where ID in (Select max(ID) from tblaccounts)",, conMySQL)
                Else
                    rrMS = GD.DB.ExecuteMySQL("Select * from tblaccounts where ID >" + maxID.ToString,, conMySQL)
                End If
            End If
            rr.Close()
            Do While rrMS.Read
                ' Rows at or below the stored mark are skipped.
                If maxID >= rrMS("id") Then Continue Do
                Dim rrClient As MySqlDataReader = getClientUserID(rrMS("userID"))
                ' Rows whose client has no record are skipped without moving MaxPay.
                If Not rrClient.HasRows Then rrClient.Close() : Continue Do
                Dim uMobile As String
                If GD.FieldChk Then
                    uMobile = convertBloB(rrClient("value"))
                Else
                    uMobile = convertBloB(rrClient("phonenumber"))
                End If
                ' Numbers with separators or letters, such as 05-1234, fail IsNumeric and are
                ' skipped.
                If Not IsNumeric(uMobile) Then rrClient.Close() : Continue Do
                Dim uName As String
                uName = convertBloB(rrClient("firstname"))
                rrClient.Close()
                Dim txtMsg As String = "عزيزي العميل " + uName + " تم استلام مبلغ " + rrMS("amountin").ToString
                txtMsg &= " لقاء فاتورة رقم " + rrMS("invoiceid").ToString + " شكرا لتعاملك" & vbCrLf
                txtMsg &= GD.EndSMS
                SaveOutBox(uMobile, txtMsg)
                ' MaxPay is saved after each queued message, so a pass interrupted by an error
                ' resumes after the last row already notified.
                GD.DB.ExecuteNonQuery("Update", "Settings", "MaxPay", rrMS("id").ToString)
            Loop
            conMySQL.Close()
            conMySQL.Dispose()
            conMySQL = Nothing
            Return True
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "InvoicePay", GD.SPort)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same high-water pattern as InvoicePay, with the MaxIssued mark on tblinvoices. The
    ''' baseline query for a zero mark takes the newest invoice whatever its status. Later passes
    ''' take only Unpaid invoices above the mark.
    ''' </summary>
    Private Function invoiceIssued() As Boolean
        Try
            Dim rrMS As MySqlDataReader, rr As OleDb.OleDbDataReader, maxID As Integer
            Dim conMySQL As New MySqlConnection
            openConMySql(conMySQL)
            rr = GD.DB.ExecuteSQL("Select * from Settings", True)
            If rr.HasRows Then
                If IsDBNull(rr("MaxIssued")) Then
                    maxID = 0
                Else
                    maxID = rr("MaxIssued")
                End If
                If Val(maxID) = 0 Then
                    rrMS = GD.DB.ExecuteMySQL("Select * from tblinvoices where ID in (Select max(ID) from tblinvoices)",, conMySQL)
                Else
                    rrMS = GD.DB.ExecuteMySQL("Select * from tblinvoices where status='Unpaid' and ID >" + maxID.ToString,, conMySQL)
                End If
            End If
            rr.Close()
            Do While rrMS.Read
                If maxID >= rrMS("id") Then Continue Do
                Dim rrClient As MySqlDataReader = getClientUserID(rrMS("userID"))
                If Not rrClient.HasRows Then rrClient.Close() : Continue Do
                Dim uMobile As String
                If GD.FieldChk Then
                    uMobile = convertBloB(rrClient("value"))
                Else
                    uMobile = convertBloB(rrClient("phonenumber"))
                End If
                If Not IsNumeric(uMobile) Then rrClient.Close() : Continue Do
                Dim uName As String
                uName = convertBloB(rrClient("firstname"))
                rrClient.Close()
                Dim txtMsg As String = "عزيزي العميل " + uName + " نشعركم بصدور فاتورة رقم " + rrMS("id").ToString
                txtMsg &= " بمبلغ " + rrMS("total").ToString & vbCrLf
                txtMsg &= GD.EndSMS
                SaveOutBox(uMobile, txtMsg)
                ' Advancing MaxIssued per row keeps each invoice from being announced twice.
                GD.DB.ExecuteNonQuery("Update", "Settings", "MaxIssued", rrMS("id").ToString)
            Loop
            conMySQL.Close()
            conMySQL.Dispose()
            conMySQL = Nothing
            Return True
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "invoiceIssued", GD.SPort)
        End Try
    End Function
    ''' <summary>
    ''' Notifies clients of unpaid invoices due on or before the given day. Each notified invoice is
    ''' marked by appending " Send" to its notes, and the query excludes notes ending in "Send", so
    ''' each invoice is notified once.
    ''' </summary>
    Private Function dueInvoicePay(ByVal d As Integer, ByVal m As Integer, ByVal y As Integer) As Boolean
        Try
            Dim conMS As New MySqlClient.MySqlConnection
            openConMySql(conMS)
            Dim dDate As String
            ' The "00" format pads day and month to two digits and leaves a four-digit year whole.
            ' Day 5 of month 3 therefore ends in /03/05.
            dDate = y.ToString("00") + "/" + m.ToString("00") + "/" + d.ToString("00")

            Dim strsql As String
            ' The comparison is on text, which works because zero-padded year/month/day strings
            ' sort in date order.
            strsql = "Select * from tblinvoices where DATE_FORMAT(duedate ,'%Y/%m/%d')<= '" + dDate + "'"
            strsql &= " and status='Unpaid' and right(notes,4)<>'Send' "
            ' Invoices whose due date equals their creation date are left out.
            strsql &= "  and duedate<>date order by id"
            Dim tbl As New DataTable
            tbl = GD.DB.FillMySqlDT(strsql, conMS)
            Dim i As Integer
            For i = 0 To tbl.Rows.Count - 1
                Dim rr As MySqlClient.MySqlDataReader

                rr = getClientUserID(tbl.Rows(i).Item("UserID"))
                If Not rr.HasRows Then rr.Close() : Continue For
                Dim uMobile As String, uName As String, txtMsg As String
                If GD.FieldChk Then
                    uMobile = convertBloB(rr("value"))
                Else
                    uMobile = convertBloB(rr("phonenumber"))
                End If
                If Not IsNumeric(uMobile) Then rr.Close() : Continue For
                uName = convertBloB(rr("firstname"))
                rr.Close()
                txtMsg = "عزيزي العميل " + uName + " نشعركم أن الفاتورة رقم " + tbl.Rows(i).Item("id").ToString
                txtMsg &= " بمبلغ " + tbl.Rows(i).Item("total").ToString + " لم يتم سدادها ونأسف لإيقاف الخدمة" & vbCrLf

                txtMsg &= GD.EndSMS
                SaveOutBox(uMobile, txtMsg)
                ' If notes is not a byte array, convertBloB returns Nothing, and the new notes
                ' become just " Send".
                Dim Notes As String = convertBloB(tbl.Rows(i).Item("notes"))
                Notes &= " Send"
                strsql = "update tblinvoices set notes=@notes where id=" + tbl.Rows(i).Item("id").ToString
                Dim sql As New MySqlClient.MySqlCommand(strsql, conMS)
                ' The notes value goes in as a parameter, so any quote characters in it need no
                ' escaping.
                sql.Parameters.AddWithValue("@notes", Notes)
                sql.ExecuteNonQuery()
            Next

            conMS.Close()
            conMS.Dispose()
            conMS = Nothing
            Return True
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "dueInvoicePay", GD.SPort)
        End Try
    End Function

    ''' <summary>
    ''' Decodes a byte-array column with the system default code page and normalises the result to
    ''' Unicode form C. Any value that is not a Byte() array, such as DBNull, makes the cast fail;
    ''' the empty Catch then returns Nothing.
    ''' </summary>
    Friend Function convertBloB(ByVal val)
        Try
            Dim bytes() As Byte = Nothing
            bytes = CType(val, Byte())
            Dim str As String
            str = System.Text.Encoding.Default.GetString(bytes).Normalize
            Return str
        Catch ex As Exception
        End Try
    End Function
    Friend Sub SaveBloB(ByVal val As String)
        Dim encoding As New ASCIIEncoding()
        Dim Bytes As Byte() = encoding.GetBytes(val)
        Dim ms As New MemoryStream(Bytes)
    End Sub
    ''' <summary>
    ''' Returns an open reader on a fresh connection for the client with this id. Callers close the
    ''' reader. Callers read columns right after HasRows without calling Read. With FieldChk on, the
    ''' row joins the custom field value for FieldNo, so it has a "value" column as well as the
    ''' client columns.
    ''' </summary>
    Friend Function getClientUserID(ByVal userID As Integer) As MySqlClient.MySqlDataReader
        Try
            Dim conMS As New MySqlClient.MySqlConnection
            openConMySql(conMS)
            Dim rr As MySqlClient.MySqlDataReader, strQry As String
            If GD.FieldChk Then
                strQry = "Select * from tblcustomfieldsvalues,tblclients where tblcustomfieldsvalues.relid=tblclients.id and fieldid=" & GD.FieldNo.ToString & " and relid=" & userID.ToString
            Else
                strQry = "Select * from tblclients where id=" & userID.ToString
            End If
            rr = GD.DB.ExecuteMySQL(strQry, True, conMS)
            getClientUserID = rr
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "getClientUserID", GD.SPort)
        End Try
    End Function
    ''' <summary>
    ''' Queues one outgoing message in OutBox with the next ID, the configured sender and a
    ''' timestamp. The InboxID column is added only for a positive id, which links a reply to the
    ''' message that triggered it.
    ''' </summary>
    Private Function SaveOutBox(ByVal mobileNo As String, ByVal sms As String, Optional ByVal inboxID As Integer = 0) As Integer
        Dim id As Integer, fld As String, val As String
        id = GD.DB.GetMax("OutBox", "ID")
        ' The fixed format and en-us culture give the same separators whatever the thread's
        ' culture is.
        Dim sendDate As String = Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.CreateSpecificCulture("en-us"))
        fld = "ID|MobileNo|Sender|Msg|MsgDate"
        val = id.ToString & "|" & mobileNo & "|" & GD.smsSender & "|" & sms & "|" & sendDate
        If inboxID > 0 Then fld &= "|InboxID" : val &= "|" & inboxID.ToString
        GD.DB.ExecuteNonQuery("Add", "OutBox", fld, val)
    End Function
    ''' <summary>
    ''' Runs the three invoice checks in order: payments, new invoices, then overdue invoices as of
    ''' today. Each check catches its own errors, so one failure does not stop the next.
    ''' </summary>
    Private Sub tmrInvoice_Tick()
        Try
            Dim d, m, y As Integer
            InvoicePay()
            invoiceIssued()
            GetDate(d, m, y)
            dueInvoicePay(d, m, y)
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "tmrInvoice_Tick", GD.SPort)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the Pending row with this ID and ignores any error.
    ''' </summary>
    Private Sub deletePending(ByVal id As Integer)
        On Error Resume Next
        GD.DB.ExecuteNonQuery("Delete", "Pending", "ID", id.ToString, "ID")
    End Sub
    ''' <summary>
    ''' Returns True only if an HTTP GET to a public site gets a response. Any exception while
    ''' creating or sending the request returns False.
    ''' </summary>
    Friend Function CheckInternetConnection() As Boolean
        Try
            Dim url As New Uri("http://www.google.com/")
            Dim WebRequest As System.Net.WebRequest
            Dim WebResponse As System.Net.WebResponse
            WebRequest = System.Net.WebRequest.Create(url)
            Try
                WebResponse = WebRequest.GetResponse()
                WebResponse.Close()
                WebRequest = Nothing
                Return True
            Catch ex As Exception
                WebRequest = Nothing
                Return False
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Handles each Inbox row with AutoSMS = 0. The first space-separated word is the keyword and
    ''' the rest is the text, so "K a b" gives keyword "K" and text "a b". The first case searches
    ''' the knowledge base, the second sends affiliate statistics, and any other keyword tries to
    ''' open a support ticket. A row is set to AutoSMS = -1 only when a reply was queued; otherwise
    ''' it stays 0 and is retried on every tick.
    ''' </summary>
    Private Sub OpenTicket()
        Dim dt As DataTable, strsql As String
        Try
            strsql = "Select * from Inbox where AutoSMS=0"
            dt = New DataTable
            dt = GD.DB.FillDT(strsql)
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                Dim msg() As String
                ' Consecutive spaces produce empty words. Joining with single spaces and trimming
                ' removes the leading and trailing gaps.
                msg = dt.Rows(i).Item("Msg").Split(" ")
                Dim startSms As String = msg(0)
                Dim txtMsg As String = ""
                If msg.Length > 1 Then
                    For j As Integer = 1 To msg.Length - 1
                        txtMsg &= msg(j) & " "
                    Next
                    txtMsg = txtMsg.Trim
                End If
                Select Case startSms
                    Case "س"
                        Dim rw() As DataRow
                        rw = getReply(txtMsg.Trim)
                        ' getReply returns Nothing on a failed search, and the row is then left
                        ' unanswered for the next tick.
                        If Not IsNothing(rw) Then
                            If rw.Length = 0 Then
                                txtMsg = "عفواً .. لم نتمكن من التعرف على سؤالك .. يمكنك فتح بطاقة دعم فني" + vbCrLf
                                txtMsg &= GD.EndSMS
                                SaveOutBox(dt.Rows(i).Item("MobileNo"), txtMsg, dt.Rows(i).Item("ID"))
                            Else
                                txtMsg = "يوجد اجابة لسؤالك على الروابط التالية :" + vbCrLf
                                Dim id, cat As Integer
                                ' Adds one link per matching article, built from the article id
                                ' and its category.
                                For j As Integer = 0 To rw.Length - 1
                                    id = rw(j).Item("id")
                                    cat = rw(j).Item("cat")
                                    txtMsg &= GD.DBHost + "/knowledgebase.php?action=displayarticle&catid=" + cat.ToString + "&id=" + id.ToString + vbCrLf
                                Next j
                                SaveOutBox(dt.Rows(i).Item("MobileNo"), txtMsg, dt.Rows(i).Item("ID"))
                            End If
                            ' -1 marks the Inbox row as answered, so the AutoSMS = 0 query no
                            ' longer picks it up.
                            GD.DB.ExecuteNonQuery("Update", "Inbox", "AutoSMS|ID", "-1|" + dt.Rows(i).Item("ID").ToString, "ID")
                        End If
                    Case "عمولات"
                        Dim dt1 As New DataTable
                        dt1 = getClientMobile(dt.Rows(i).Item("MobileNo"))
                        If Not IsNothing(dt1) Then
                            If dt1.Rows.Count > 0 Then
                                Dim dtAff As New DataTable
                                ' Only the first affiliate row and the first matching client are
                                ' used. If the sender is not a client or not an affiliate, the row
                                ' stays unanswered.
                                dtAff = getAffiliates(dt1.Rows(0).Item("id"))
                                If Not IsNothing(dtAff) Then
                                    Dim affLink As String = GD.domain + "/aff.php?aff=" + dtAff.Rows(0).Item("id").ToString
                                    Dim BALANCE As Double = dtAff.Rows(0).Item("balance")
                                    Dim BONUSTOTAL As Double = dtAff.Rows(0).Item("withdrawn")
                                    Dim VISITORS As Integer = dtAff.Rows(0).Item("visitors")
                                    Dim registraion As Integer = getRegCount(dtAff.Rows(0).Item("id"))
                                    Dim uName As String = convertBloB(dt1.Rows(0).Item("firstname"))
                                    txtMsg = "عزيزي العميل " & uName & " إن عدد الزوار الذين وصلوا عن طريقك " & VISITORS.ToString & " زائر"
                                    txtMsg &= " وعدد من سجل منهم في موقعنا " + registraion.ToString + " عميل"
                                    txtMsg &= " ورصيدك من العمولات هو " + BALANCE.ToString + " ريال "
                                    txtMsg &= "والمبالغ المحولة لك " + BONUSTOTAL.ToString + " ريال"
                                    txtMsg &= " ورابط العمولات الخاص بك لتوزيعه على عملائك هو " + affLink + vbCrLf
                                    txtMsg &= GD.EndSMS
                                    SaveOutBox(dt.Rows(i).Item("MobileNo"), txtMsg, dt.Rows(i).Item("ID"))
                                    GD.DB.ExecuteNonQuery("Update", "Inbox", "AutoSMS|ID", "-1|" + dt.Rows(i).Item("ID").ToString, "ID")
                                End If
                            End If
                        End If
                    Case Else
                        Dim dt2 As New DataTable
                        dt2 = getClientMobile(dt.Rows(i).Item("MobileNo"))
                        If Not IsNothing(dt2) Then
                            If dt2.Rows.Count = 0 Then
                                txtMsg = "نأسف رقم الجوال غير صحيح" + vbCrLf
                                txtMsg &= GD.EndSMS
                                SaveOutBox(dt.Rows(i).Item("MobileNo"), txtMsg, dt.Rows(i).Item("ID"))
                                GD.DB.ExecuteNonQuery("Update", "Inbox", "AutoSMS|ID", "-1|" + dt.Rows(i).Item("ID").ToString, "ID")
                            Else
                                Dim rstError() As String
                                ' The keyword chooses the support department. An empty result,
                                ' meaning an unknown keyword or failed call, leaves the row for
                                ' retry.
                                Dim strRst As String = OpenTicket(dt.Rows(i).Item("ID"), dt.Rows(i).Item("MobileNo"), dt2.Rows(0).Item("id"), startSms, txtMsg)
                                If Not strRst = "" Then
                                    ' The API reply is split into ';'-separated key=value parts.
                                    ' The first must read result=success, case-insensitively. The
                                    ' value of the third part is used as the ticket number, and
                                    ' the value of the fourth fills the c= parameter of the view
                                    ' link.
                                    rstError = strRst.Split(";")
                                    If rstError(0).ToUpper = "result=success".ToUpper Then
                                        Dim clientName As String = convertBloB(dt2.Rows(0).Item("firstname"))
                                        txtMsg = " عزيزي العميل " & clientName & " تم فتح بطاقة دعم فني برقم " & rstError(2).Split("=")(1)
                                        txtMsg &= " ويمكنك متابعة طلبك عن طريق الرابط التالي " & GD.domain
                                        txtMsg &= "/viewticket.php?tid=" & rstError(2).Split("=")(1)
                                        txtMsg &= "&c=" & rstError(3).Split("=")(1) + vbCrLf
                                        txtMsg &= GD.EndSMS
                                        SaveOutBox(dt.Rows(i).Item("MobileNo"), txtMsg, dt.Rows(i).Item("ID"))
                                        GD.DB.ExecuteNonQuery("Update", "Inbox", "AutoSMS|ID", "-1|" + dt.Rows(i).Item("ID").ToString, "ID")
                                    End If
                                End If
                            End If
                        End If
                End Select
            Next
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "OpenTicket", GD.SPort)
        End Try
    End Sub
    ''' <summary>
    ''' Maps a keyword to a department number through the SMSStart and Classes tables, doubling
    ''' quotes in the keyword. It returns "" when no row matches, and uses only the first match.
    ''' </summary>
    Private Function getDeptNo(ByVal smsStart As String)
        Dim rr As OleDb.OleDbDataReader
        Dim strsql As String = "SELECT DISTINCT SMSStart.SMSStart, Classes.ClassName,SMSStart.DeptNo "
        strsql &= " FROM   (Classes INNER JOIN    SMSStart ON Classes.DeptNo = SMSStart.DeptNo)"
        strsql &= " where SMSStart='" + Replace(smsStart, "'", "''") + "'"
        rr = GD.DB.ExecuteSQL(strsql, True)
        If rr.HasRows Then
            Return rr("DeptNo")
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Posts an openticket request to the site's includes/api.php with the ticket credentials,
    ''' client, department, a fixed subject and the full message. It returns the raw response text,
    ''' "" for an unmapped keyword, or Nothing after a logged exception. The caller's test against
    ''' "" also covers Nothing, because VB compares Nothing equal to an empty string.
    ''' </summary>
    Private Function OpenTicket(ByVal idInbox As Integer, ByVal mobileNo As String, ByVal clientID As String, ByVal startSms As String, ByVal sms As String) As String
        Try
            Dim deptNo As String = getDeptNo(startSms)
            If deptNo = "" Then
                Return ""
            End If
            Dim objhttp As MSXML2.XMLHTTP40
            Dim strurl As String
            Dim strMethod As String, strSubject As String
            Dim md5Hasher As New CMD5
            Dim tcktUserName As String = GD.tcktUserName
            ' The API password is sent as its MD5 hash, computed by CMD5.
            Dim tcktPw As String = md5Hasher.MD5(GD.tcktPassword)
            strMethod = "openticket"
            strSubject = "( طلب دعم بواسطة SMS )"
            objhttp = CreateObject("Msxml2.XMLHTTP")
            ' Checking for a trailing slash keeps the URL from getting a double slash.
            If Not Right(GD.domain, 1) = "/" Then
                objhttp.open("POST", GD.domain + "/includes/api.php")
            Else
                objhttp.open("POST", GD.domain + "includes/api.php")
            End If
            objhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            strurl = ""
            ' Each value is percent-encoded by FormValue, so spaces and the Arabic subject survive
            ' the urlencoded body.
            strurl &= "username=" & FormValue(tcktUserName)
            strurl &= "&password=" & FormValue(tcktPw)
            strurl &= "&action=" & FormValue(strMethod)
            strurl &= "&clientid=" & FormValue(clientID)
            strurl &= "&deptid=" & FormValue(deptNo)
            strurl &= "&subject=" & FormValue(strSubject)
            strurl &= "&message=" & FormValue(startSms & " " & sms)
            objhttp.send(strurl)
            ' readyState 4 means the request has completed. DoEvents pumps messages while the call
            ' is polled.
            Do While objhttp.readyState <> 4
                Application.DoEvents()
            Loop

            OpenTicket = objhttp.responseText
        Catch ex As Exception
            GD.errors.ErrLogger((ex.Message + vbCrLf) & GD.domain + "/includes/api.php", Erl, "modMain", "OpenTicket", GD.SPort)
        End Try
    End Function
    ''' <summary>
    ''' Finds the client id and first name for a sender number. It returns an empty table when
    ''' nothing matches, and Nothing on error or, when FieldChk is off, for a non-numeric number.
    ''' With FieldChk on, the stored value may equal the number itself or "0" followed by its last
    ''' nine digits, so a 12-digit international number also matches its local form. Only the first
    ''' matching custom-field row is used.
    ''' </summary>
    Friend Function getClientMobile(ByVal phoneNumber As String) As DataTable
        Try
            Dim con As New MySqlClient.MySqlConnection
            openConMySql(con)
            Dim strQry As String, rr As MySqlClient.MySqlDataReader

            Dim tbl As New DataTable
            If GD.FieldChk Then
                strQry = "Select * from tblcustomfieldsvalues where fieldid=" & GD.FieldNo.ToString + " and (value='" + EscapeSql(phoneNumber) + "' or value='0" + EscapeSql(Right(phoneNumber, 9)) + "')"
                rr = GD.DB.ExecuteMySQL(strQry, True, con)
                If rr.HasRows Then
                    Dim con2 As New MySqlClient.MySqlConnection
                    openConMySql(con2)
                    strQry = "Select id,firstname from tblclients where id=" + rr("relid").ToString
                    tbl = GD.DB.FillMySqlDT(strQry, con2)
                    con2.Close()
                End If
            Else
                If Not IsNumeric(phoneNumber) Then con.Close() : Return Nothing
                ' The number is compared unquoted, so MySQL compares phonenumber as a number. This
                ' is why the IsNumeric check comes first.
                strQry = "Select id,firstname from tblclients where phonenumber=" & phoneNumber
                tbl = GD.DB.FillMySqlDT(strQry, con)
            End If
            con.Close()
            Return tbl
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Prepares text for a MySQL string literal, where backslash is an escape character. For
    ''' example, a'b\c becomes a''b\\c.
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function
    ''' <summary>
    ''' Percent-encodes everything except the unreserved characters, so a space becomes %20. Nothing
    ''' becomes "".
    ''' </summary>
    Private Function FormValue(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return Uri.EscapeDataString(value)
    End Function
    ''' <summary>
    ''' Escapes text for a LIKE pattern in DataTable.Select. The characters *, %, [ and ] are
    ''' wrapped in brackets so they match literally, and quotes are doubled. For example, 50%
    ''' becomes 50[%].
    ''' </summary>
    Private Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In value
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Returns the client's affiliate rows, or Nothing when there are none, because tReturn is
    ''' assigned only for a non-empty table. The caller tests that with IsNothing.
    ''' </summary>
    Private Function getAffiliates(ByVal clientID As Integer) As DataTable
        Dim con3 As New MySqlClient.MySqlConnection
        openConMySql(con3)
        Dim strQry2 As String, tbl2, tReturn As DataTable
        strQry2 = "Select * from tblaffiliates where clientid=" & clientID.ToString
        tbl2 = New DataTable
        tbl2 = GD.DB.FillMySqlDT(strQry2, con3)
        con3.Close()
        If tbl2.Rows.Count > 0 Then tReturn = tbl2
        Return tReturn
    End Function
    ''' <summary>
    ''' Counts tblaffiliatesaccounts rows for the affiliate, returning 0 if the reader has no row.
    ''' </summary>
    Private Function getRegCount(ByVal affiliatesID As Integer)
        Dim con4 As New MySqlClient.MySqlConnection
        openConMySql(con4)
        Dim strQry3 As String, rr As MySqlClient.MySqlDataReader
        strQry3 = "Select count(*) as C from tblaffiliatesaccounts  where affiliateid=" & affiliatesID.ToString
        rr = GD.DB.ExecuteMySQL(strQry3, True, con4)
        getRegCount = If(rr.HasRows, rr("C"), 0)
        rr.Close()
    End Function
    ''' <summary>
    ''' Builds GD.dtReply as a typed id/cat/title table from tblknowledgebase, with titles decoded
    ''' from blobs. It uses its own connection string, identical to openConMySql's. Errors are
    ''' swallowed, which can leave the table empty or partly filled.
    ''' </summary>
    Private Sub getTblTicketPredefinedReplies()
        Try
            Dim conMS As New MySqlClient.MySqlConnection
            conMS.ConnectionString = "DATABASE=" & GD.DBName & ";SERVER= " & GD.DBHost & ";user id=" & GD.DBUsrName
            conMS.ConnectionString &= ";password=" & GD.DBUsrPass
            conMS.ConnectionString &= ";port=3306;charset=utf8;Max Pool Size=100;Allow Zero Datetime=true"
            conMS.Open()

            GD.dtReply = New DataTable
            GD.dtReply.Columns.Add("id").DataType = System.Type.GetType("System.Int32")
            GD.dtReply.Columns.Add("cat").DataType = System.Type.GetType("System.Int32")
            GD.dtReply.Columns.Add("title").DataType = System.Type.GetType("System.String")

            Dim newRow As DataRow
            Dim strsql As String = "Select * from tblknowledgebase"
            Dim tbl As New DataTable
            tbl = GD.DB.FillMySqlDT(strsql, conMS)
            Dim i As Integer
            For i = 0 To tbl.Rows.Count - 1
                newRow = GD.dtReply.NewRow
                newRow("id") = tbl.Rows(i).Item("id")
                newRow("cat") = tbl.Rows(i).Item("category")
                newRow("title") = convertBloB(tbl.Rows(i).Item("title"))
                GD.dtReply.Rows.Add(newRow)
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds a DataTable.Select filter requiring every word to appear in the title. For example,
    ''' "reset password" gives title like '%reset%' and title like '%password%'. An empty text
    ''' splits into one empty word, and '%%' matches every title. It returns Nothing on error, such
    ''' as an unloaded dtReply.
    ''' </summary>
    Private Function getReply(ByVal sms As String) As DataRow()
        Try
            Dim searchWord() As String = sms.Split(" ")
            Dim strserach As String = ""
            For i As Integer = 0 To searchWord.Length - 1
                If i = 0 Then
                    strserach = "title like '%" + EscapeLikeValue(searchWord(i)) + "%'"
                Else
                    strserach &= " and title like '%" + EscapeLikeValue(searchWord(i)) + "%'"
                End If
            Next
            Dim rw() As DataRow
            rw = GD.dtReply.Select(strserach)
            Return rw
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Uses the high-water pattern with MaxTktRply to notify clients of new replies on tickets
    ''' whose status is 'Answerd'. There is no Try here, so exceptions reach tmrOpenTicket_Tick's
    ''' handler and end the pass.
    ''' </summary>
    Private Sub chkTcktReplies()
        Dim conMS As New MySqlClient.MySqlConnection
        openConMySql(conMS)

        Dim rr As OleDb.OleDbDataReader
        rr = GD.DB.ExecuteSQL("Select * from Settings", True)
        Dim MaxID As Integer
        Dim rrMS As MySqlClient.MySqlDataReader
        If rr.HasRows Then
            If IsDBNull(rr("MaxTktRply")) Then
                MaxID = 0
            Else
                MaxID = rr("MaxTktRply")
            End If
            If Val(MaxID) = 0 Then
                Dim strsql As String
                strsql = "Select tblticketreplies.* from tblticketreplies,tbltickets where tblticketreplies.ID in (Select max(ID) from tblticketreplies) "
                strsql &= " and tbltickets.tid= tblticketreplies.tid  and tbltickets.status='Answerd'"
                rrMS = GD.DB.ExecuteMySQL(strsql, False, conMS)
            Else
                Dim strsql As String
                strsql = "Select tblticketreplies.* from tblticketreplies,tbltickets where tblticketreplies.ID > " + MaxID.ToString
                strsql &= " and tbltickets.tid= tblticketreplies.tid  and tbltickets.status='Answerd'"
                rrMS = GD.DB.ExecuteMySQL(strsql, False, conMS)
            End If
        End If
        rr.Close()
        Do While rrMS.Read
            ' Rows at or below the stored mark are skipped.
            If MaxID >= rrMS("id") Then Continue Do
            Dim rrClient As MySqlClient.MySqlDataReader = getClientUserID(rrMS("userID"))
            If Not rrClient.HasRows Then rrClient.Close() : Continue Do
            Dim uMobile As String
            If GD.FieldChk Then
                uMobile = convertBloB(rrClient("value"))
            Else
                uMobile = convertBloB(rrClient("phonenumber"))
            End If
            If Not IsNumeric(uMobile) Then rrClient.Close() : Continue Do
            Dim uName As String
            uName = convertBloB(rrClient("firstname"))
            rrClient.Close()
            Dim txtMsg As String = "عزيزي العميل " & uName & " تم الرد على تذكرة الدعم الفني رقم " & rrMS("tid").ToString
            txtMsg &= "  للاطلاع على التذكرة ادخل إلى حسابك في موقع " & GD.domain & " أو اضغط على الرابط " & GD.domain & "/viewticket.php?tid=" & rrMS("tid").ToString
            txtMsg &= vbCrLf & GD.EndSMS
            SaveOutBox(uMobile, txtMsg)
            ' Saving the mark per row means an interrupted pass does not repeat notices already
            ' queued.
            GD.DB.ExecuteNonQuery("Update", "Settings", "MaxTktRply", rrMS("id").ToString)
        Loop
        conMS.Close()
        conMS.Dispose()
        conMS = Nothing
    End Sub
    ''' <summary>
    ''' OpenTicket catches its own errors, so chkTcktReplies still runs after a failed Inbox pass.
    ''' </summary>
    Private Sub tmrOpenTicket_Tick()
        Try
            OpenTicket()
            chkTcktReplies()
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "tmrOpenTicket_Tick", GD.SPort)
        End Try
    End Sub

    ''' <summary>
    ''' Converts each character to its UTF-16 code in decimal, each preceded by a space. For
    ''' example, "ab" becomes " 97 98". An empty or Nothing input gives "".
    ''' </summary>
    Friend Function UrlEncoding(ByVal str)
        Dim x As Integer, strResult As String = ""
        Dim intLen As Integer
        Try
            intLen = Len(str)
            For x = 1 To intLen
                strResult = strResult & " " & AscW(Mid(str, x, 1))
            Next x
            Return strResult
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Encodes every parameter with UrlEncoding, sends them as a GET request to the SMS gateway,
    ''' and returns the response body. The caller converts this body to an Integer, so a non-numeric
    ''' reply raises an exception in the caller.
    ''' </summary>
    Private Function SendSMS(ByVal userName, ByVal userPassword, ByVal numbers, ByVal sender, ByVal message)
        Try
            Dim utfMessage As String
            Dim GETresponse As HttpWebResponse = Nothing
            Dim myHttpWebRequest As HttpWebRequest
            Dim streamResponse As StreamReader
            userName = UrlEncoding(userName)
            userPassword = UrlEncoding(userPassword)
            numbers = UrlEncoding(numbers)
            sender = UrlEncoding(sender)
            message = UrlEncoding(message)
            utfMessage = "http://mobile.net.sa/sms/gw/?userName=" & userName & "&userPassword=" & userPassword & "&numbers=" & numbers & "&userSender=" & sender & "&msg=" & message & "&hash=<GATEWAY_HASH>"
            Try
                myHttpWebRequest = WebRequest.Create(utfMessage)
                GETresponse = myHttpWebRequest.GetResponse()
                streamResponse = New StreamReader(GETresponse.GetResponseStream())
            Finally
            End Try
            SendSMS = streamResponse.ReadToEnd()
            GETresponse.Close()
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "SendSMS", GD.SPort)
        End Try
    End Function

    ''' <summary>
    ''' Turns a gateway result code into the Arabic description stored in OutBox.Result. Code 1 is
    ''' success, and any unlisted code gets the "unknown" text.
    ''' </summary>
    Friend Function sendResult(ByVal code As Integer)
        Select Case code
            Case Is = 1
                Return "تم ارسال الرسالة بنجاح"
            Case Is = 1010
                Return "هناك بيانات مفقودة،محتوى الرسالة أو الأرقام"
            Case Is = 1020
                Return "تسجيل الدخول خطأ"
            Case Is = 1030
                Return "نفس الرسالة بنفس الرقم المرسل له في قائمة الإنتظار ، انتظر 10 دقائق قبل معاودة الإرسال"
            Case Is = 1040
                Return "الحروف غير معترف بها"
            Case Is = 1050
                Return "الرسالة فارغة ، السبب مفلتر الرسائل أزال محتوى الرسالة "
            Case Is = 1060
                Return "الرصيد غير كافي لمتابعة عملية الإرسال"
            Case Is = 1070
                Return "رصيدك صفر ، لايمكن متابعة عملية الإرسال"
            Case Is = 1080
                Return "الرسالة لم ترسل، خطأ في الإرسال"
            Case Is = 1090
                Return "فلتر التكرار امسك بالرسالة"
            Case Is = 1100
                Return "عذرا ،لم يتم ارسال الرسالة حاول في وقت لاحق "
            Case Is = 1110
                Return "عذرا، اسم المرسل خطأ، حاول استخدام اسم مرسل آخر"
            Case Is = 1120
                Return "عذرا، هذا البلد الذي تحاول الإرسال له لا تشمله شبكتنا"
            Case Is = 1130
                Return "عذرا، استشر مسؤول الشبكة لدينا في ما يتعلق بتعريف الشبكة لحسابك "
            Case Is = 1140
                Return "عذرا، لقد تجاوزت الحد الأقصى لأجزاء الرسائل حاول ارسال عدد أقل من الأجزاء "
        End Select
        Return "غير معروف"
    End Function
    ''' <summary>
    ''' Tries to send every OutBox row. A result of 1 moves the row to Sent, keeping its InboxID and
    ''' stamping the send time. Any other code writes its description into Result and keeps the row
    ''' for the next pass. An exception ends the whole pass, and the remaining rows wait for the
    ''' next tick.
    ''' </summary>
    Private Sub tmrReSendOutBox_Tick()
        Try
            Dim rr As OleDb.OleDbDataReader
            rr = GD.DB.ExecuteReader("OutBox",,, False)
            Do While rr.Read
                Dim result As Integer
                result = SendSMS(GD.smsUser, GD.smsPass, rr("MobileNo"), GD.smsSender, rr("Msg"))
                Dim sendDate As String = Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.CreateSpecificCulture("en-us"))
                If result = 1 Then
                    GD.DB.ExecuteNonQuery("Delete", "OutBox", "ID", rr("ID").ToString, "ID")
                    Dim id As Integer
                    id = GD.DB.GetMax("Sent", "ID")
                    GD.DB.ExecuteNonQuery("Add", "Sent", "ID|MobileNo|Sender|MsgDate|InboxID|Msg", id.ToString + "|" + rr("MobileNo") + "|" + GD.smsSender + "|" + sendDate + "|" + rr("InboxID").ToString + "|" + rr("Msg"))
                Else
                    GD.DB.ExecuteNonQuery("Update", "OutBox", "Result|ID", sendResult(result) + "|" + rr("ID").ToString, "ID")
                End If
            Loop
            rr.Close()
            rr = Nothing
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "tmrReSendOutBox_Tick", GD.SPort)
        End Try
    End Sub
    ''' <summary>
    ''' Returns today's Gregorian day, month and year. DateAndTime.Year follows the current
    ''' culture's calendar, and a calendar such as Hijri reports years below 1900. In that case the
    ''' values come from GregorianCalendar instead.
    ''' </summary>
    Friend Sub GetDate(ByRef d As Integer, ByRef m As Integer, ByRef y As Integer)
        Try
            If Year(Now.Date) < 1900 Then
                Dim gregorian As New GregorianCalendar
                d = gregorian.GetDayOfMonth(Now)
                m = gregorian.GetMonth(Now)
                y = gregorian.GetYear(Now)
            Else
                d = DateAndTime.Day(Now)
                m = Month(Now)
                y = Year(Now)
            End If
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "GetDate", GD.SPort)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as GetDate for the day before today. AddDays(-1) handles month and year
    ''' boundaries before the parts are taken.
    ''' </summary>
    Friend Sub GetYeasterday(ByRef d As Integer, ByRef m As Integer, ByRef y As Integer)
        Try
            If Year(Now.Date) < 1900 Then
                Dim gregorian As New GregorianCalendar
                d = gregorian.GetDayOfMonth(Now.AddDays(-1))
                m = gregorian.GetMonth(Now.AddDays(-1))
                y = gregorian.GetYear(Now.AddDays(-1))
            Else
                d = DateAndTime.Day(Now.AddDays(-1))
                m = Month(Now.AddDays(-1))
                y = Year(Now.AddDays(-1))
            End If
        Catch ex As Exception
            GD.errors.ErrLogger(ex.Message, Erl, "modMain", "GetYeasterday", GD.SPort)
        End Try
    End Sub
End Module
