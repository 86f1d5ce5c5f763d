Imports System.Globalization
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Collections.Generic
Imports System.ServiceProcess
Imports System.Linq
Imports System
Imports System.Management

''' <summary>
''' Holds the program's shared state in the single GD structure and drives start-up: main makes the
''' helper objects and screens, opens the Access settings database, loads settings, connects to
''' MySQL, and then checks the licence before showing frmMain. That order matters, because
''' readSettings needs GD.Con from refDBTckt, openConMySql needs the DB fields readSettings fills,
''' and getDomain needs the open MySQL connection. The remaining helpers look up clients in MySQL,
''' fetch sender names from the SMS gateway, count SMS parts, list modem ports through WMI and run
''' the registration dialog. All of them read or write GD.
''' </summary>
Module modMain
    Structure GlobalData

        Dim Title As String

        Dim Con As OleDbConnection
        Dim ConMySQL As MySqlConnection
        Dim ConStrMySql As String
        Dim DB As clsPublic.DB
        Dim Security As clsPublic.Security
        Dim Errors As clsPublic.Errors

        Dim SmsOperat As clsPublic.SMS

        Dim GL As clsPublic.General

        Dim SmsUser As String
        Dim SmsPass As String
        Dim SmsSender As String

        Dim Port As String
        ''' <summary>
        ''' Set from Settings.ReSendOutBox, or 1 when that column is null or there is no settings
        ''' row.
        ''' </summary>
        Dim ReSendOutBox As Integer

        ''' <summary>
        ''' Set from Settings.ReceiveSMS, or 5 when that column is null or there is no settings row.
        ''' </summary>
        Dim ReceiveSMS As Integer
        Dim Version As String
        Dim EndSMS As String
        Dim UCClasses As ucClasses
        Dim UCInbox As ucInbox
        Dim UCOutBox As ucOutBox
        Dim UCSent As ucSent
        Dim UCSettings As ucSettings
        Dim UCAbout As ucAbout
        Dim UCProcedures As ucProcedures


        ''' <summary>
        ''' True while the copy is registered or inside a running trial. frmMain uses it to blink
        ''' its warning and to decide whether to stop the supervisor and service.
        ''' </summary>
        Dim IsReg As Boolean

        ''' <summary>
        ''' Cleared whenever a MySQL connect or a client or domain lookup throws, and set only when
        ''' openConMySql succeeds.
        ''' </summary>
        Dim IntCon As Boolean

        Dim Domain As String
        ''' <summary>
        ''' The decrypted registry key, shown grouped in four blocks of four characters.
        ''' </summary>
        Dim Key As String

        Dim IsTrial As Boolean
        ''' <summary>
        ''' Trial days left: 29 minus the days since the trial start stored under T2.
        ''' </summary>
        Dim RemDays As Integer

        Dim PortConnect As Boolean

        Dim PortSupport As Boolean

        Dim DBUsrName As String
        Dim DBUsrPass As String

        Dim DBName As String
        Dim DBHost As String


        ''' <summary>
        ''' When FieldChk is set, clients are matched through custom field FieldNo instead of
        ''' tblclients.phonenumber.
        ''' </summary>
        Dim FieldChk As Boolean
        Dim FieldNo As Integer

        Dim tcktPassword As String
        Dim tcktUserName As String


    End Structure

    Friend GD As GlobalData


    Sub main()

        Dim newinfo As System.Globalization.DateTimeFormatInfo

        Try
1:
            ' Lists every running process with this executable's name, this one included.
            Dim ps() As Process = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)

            ' UBound of a one-element array is 0, so the program ends only when two or more copies
            ' are running.
            If UBound(ps) Then

                End

            End If
2:
            GD.Title = "تذاكر SMS"
3:
            ' The culture is switched and its short date pattern set to dd/MM/yyyy before
            ' chkIsTrial. Its date round-trips through FormatDateTime and the registry rely on
            ' that pattern.
            My.Application.ChangeCulture("EN-US")


            Application.EnableVisualStyles()

            GD.DB = New clsPublic.DB
            GD.Security = New clsPublic.Security
            GD.Errors = New clsPublic.Errors
            GD.SmsOperat = New clsPublic.SMS

            GD.GL = New clsPublic.General
            GD.ConMySQL = New MySqlConnection
            GD.DB = New clsPublic.DB
5:
            newinfo = My.Application.Culture.DateTimeFormat
6:
            newinfo.ShortDatePattern = "dd/MM/yyyy"


            GD.UCClasses = New ucClasses
            GD.UCInbox = New ucInbox
            GD.UCOutBox = New ucOutBox
            GD.UCSent = New ucSent
            GD.UCSettings = New ucSettings
            GD.UCAbout = New ucAbout
            GD.UCProcedures = New ucProcedures


            ' The Access connection must be open before readSettings and chkIsTrial, which both
            ' read the Settings table through GD.Con.
            refDBTckt()

            readSettings()

            Try
9:
                ' A failed MySQL connection is only logged, and start-up continues with IntCon
                ' False.
                openConMySql()
10:
                GD.IntCon = True

            Catch ex As Exception
                GD.IntCon = False
                GD.Errors.ErrLogger(ex.Message, Erl, "modMain", "Sub main", Nothing)
            End Try


            chkIsTrial()

            'check Domain
            GD.Domain = getDomain()

            ' The supervisor program is started only for registered or trial copies. frmMain_Load
            ' stops it again when IsReg is False.
            If GD.IsReg Then

                Shell(Application.StartupPath & "\SupervisorTickets.exe", AppWinStyle.MinimizedFocus)
            End If

            frmMain.ShowDialog()

            End

        Catch ex As Exception
            Call New clsPublic.Errors().ErrLogger(ex.Message, Erl, "modMain", "Sub main")
            ErrorMsgBox(ex.Message, GD.Title, False)
            End

        End Try

    End Sub

    ''' <summary>
    ''' Decides IsReg and IsTrial from registry values under M/Tckt. R holds the encrypted key, T2
    ''' the encrypted trial start date, and T1 the last run date or the marker "End". It then puts
    ''' the trial status and the days left into frmMain's caption.
    ''' </summary>
    Friend Sub chkIsTrial()

        Dim n As String = GetSetting("M", "Tckt", "R", "0")

        GD.RemDays = 29

        If n <> "0" Then
            n = GD.Security.DecryptPassword(n)
        End If

        ' With R holding a 16-character key, the result reads "abcd-efgh-ijkl-mnop".
        GD.Key = Left(n, 4) & "-" & Mid(n, 5, 4) & "-" & Mid(n, 9, 4) & "-" & Right(n, 4)

        ' Without a key and without a T2 start date, the licence prompt is shown. Choosing the
        ' trial (DialogResult.No) stores today in both T1 and T2.
        If n = "0" Then
            n = GetSetting("M", "Tckt", "T2", "0")
            If n = "0" Then

                Dim prompt As New frmLicense
                If prompt.ShowDialog() = Windows.Forms.DialogResult.No Then

                    Dim n2 As Date = FormatDateTime(Now, DateFormat.ShortDate)
                    SaveSetting("M", "Tckt", "T1", GD.Security.EncryptPassword(n2))

                    SaveSetting("M", "Tckt", "T2", GD.Security.EncryptPassword(n2))
                    GD.IsTrial = True
                    GD.IsReg = True


                End If

            Else

                Dim n2 As Date = FormatDateTime(Now, DateFormat.ShortDate)

                n = GD.Security.DecryptPassword(GetSetting("M", "Tckt", "T1", ""))

                ' The trial ends for good when T1 already says "End" or when today is earlier than
                ' the stored last run date. Writing "End" keeps it ended on later runs.
                If n = "End" OrElse n2 < n Then
                    SaveSetting("M", "Tckt", "T1", GD.Security.EncryptPassword("End"))

                    Dim prompt As New frmLicense
                    prompt.opTrial30.Enabled = False

                    prompt.ShowDialog()
                    GD.IsReg = False

                Else

                n = GD.Security.DecryptPassword(GetSetting("M", "Tckt", "T2", ""))

                ' Example: with a start date 10 days ago, RemDays becomes 29 - 10 = 19.
                GD.RemDays = GD.RemDays - (DateDiff(DateInterval.Day, CDate(n), n2))

                ' After more than 29 elapsed days, the prompt appears with the trial option
                ' disabled and the copy stays unregistered.
                If DateDiff(DateInterval.Day, CDate(n), n2) > 29 Then

                    Dim prompt As New frmLicense
                    prompt.opTrial30.Enabled = False
                    prompt.ShowDialog()
                    GD.IsReg = False

                Else

                    ' Today is saved as the last run date, so a later run on an earlier date hits
                    ' the ended-trial branch above.
                    SaveSetting("M", "Tckt", "T1", GD.Security.EncryptPassword(n2))
                    GD.IsTrial = True
                    GD.IsReg = True
                End If
                End If


            End If

        Else
            ' With a key present, the copy counts as registered only when Settings.Port matches
            ' the decrypted C value, ignoring case. With no settings row, IsReg keeps its current
            ' value.
            Dim RD As OleDbDataReader = GD.DB.ExecuteReader("Settings", "", "", True, GD.Con)

            If RD.HasRows Then

                If Not IsDBNull(RD("Port")) Then

                    n = GetSetting("M", "Tckt", "C", 0)

                    If n <> "0" Then
                        n = GD.Security.DecryptPassword(n)
                    End If


                    If UCase(RD("Port")) <> UCase(n) Then

                        GD.IsReg = False
                    Else
                        GD.IsReg = True
                    End If

                Else
                    GD.IsReg = False
                End If

            End If
        End If

        frmMain.Text = GD.Title

        If GD.IsTrial Then

            frmMain.Text += " - تجريبية - باقي " + GD.RemDays.ToString + " يوم "

        End If

    End Sub

    ''' <summary>
    ''' Closes and disposes any previous Access connection before opening a new one on Tickets.mdb
    ''' in the start-up folder with the system.mdw workgroup file. On Error Resume Next lets every
    ''' failing step, the Open included, pass silently.
    ''' </summary>
    Friend Sub refDBTckt()
        On Error Resume Next

        If Not IsNothing(GD.Con) Then

            GD.Con.Close()
            GD.Con.Dispose()
        End If
8:

        GD.Con = New OleDbConnection

9:

        GD.Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Tickets.mdb"

10:

        GD.Con.ConnectionString &= ";Jet OLEDB:System Database=system.mdw;"

11:
        GD.Con.Open()

    End Sub
    ''' <summary>
    ''' Builds the MySQL connection string from the DB fields filled by readSettings, on port 3306
    ''' with utf8, and opens it. Exceptions reach the caller, which sets IntCon.
    ''' </summary>
    Friend Sub openConMySql()

        GD.ConStrMySql = "DATABASE=" & GD.DBName & ";SERVER= " & GD.DBHost & ";user id=" & GD.DBUsrName


        GD.ConStrMySql &= ";password=" & GD.DBUsrPass & ";port=3306;charset=utf8;Allow Zero Datetime=true"

        GD.ConMySQL.ConnectionString = GD.ConStrMySql

        GD.ConMySQL.Open()

    End Sub
    ''' <summary>
    ''' Copies the first Settings row into GD, putting defaults in place of null columns. When the
    ''' table has no rows, a whole set of defaults is used instead. SmsUser and FieldChk are read
    ''' without a null check, so a null there lands in the Catch, which logs the error and shows a
    ''' message box.
    ''' </summary>
    Friend Sub readSettings()
        Dim RD As OleDbDataReader

        Try

            RD = GD.DB.ExecuteReader("Settings", "", "", True, GD.Con)

            If RD.HasRows Then

                GD.SmsUser = RD("SmsUser")

                ' SmsPass and DBUsrPass are stored encrypted and decrypted here. The ticket
                ' password is copied as stored.
                If Not IsDBNull(RD("SmsPass")) Then

                    GD.SmsPass = GD.Security.DecryptPassword(RD("SmsPass"))

                End If


                If Not IsDBNull(RD("SmsSender")) Then

                    GD.SmsSender = RD("SmsSender")

                End If

                If Not IsDBNull(RD("ReSendOutBox")) Then

                    GD.ReSendOutBox = RD("ReSendOutBox")


                Else
                    GD.ReSendOutBox = 1

                End If

                If Not IsDBNull(RD("Port")) Then

                    GD.Port = RD("Port")
                Else
                    GD.Port = ""
                End If

                If Not IsDBNull(RD("ReceiveSMS")) Then

                    GD.ReceiveSMS = RD("ReceiveSMS")

                Else

                    GD.ReceiveSMS = 5


                End If

                If Not IsDBNull(RD("Version")) Then

                    GD.Version = RD("Version")
                End If

                If Not IsDBNull(RD("EndSMS")) Then

                    GD.EndSMS = RD("EndSMS")
                End If


                If Not IsDBNull(RD("DBUsrName")) Then

                    GD.DBUsrName = RD("DBUsrName")

                End If

                If Not IsDBNull(RD("DBUsrPass")) Then

                    GD.DBUsrPass = GD.Security.DecryptPassword(RD("DBUsrPass"))

                End If

                If Not IsDBNull(RD("DBName")) Then

                    GD.DBName = RD("DBName")

                End If

                If Not IsDBNull(RD("DBHost")) Then

                    GD.DBHost = RD("DBHost")

                End If

                GD.FieldChk = RD("FieldChk")
                If Not IsDBNull(RD("FieldNo")) Then

                    GD.FieldNo = RD("FieldNo")

                End If

                If Not IsDBNull(RD("TcktUserName")) Then

                    GD.tcktUserName = RD("TcktUserName")

                End If

                If Not IsDBNull(RD("TcktPassword")) Then

                    GD.tcktPassword = RD("TcktPassword")

                End If

            Else
                GD.tcktUserName = ""
                GD.tcktPassword = ""

                GD.SmsUser = "mobile"
                GD.SmsPass = "mobile"
                GD.SmsSender = "evtelor"

                GD.ReSendOutBox = 1
                GD.Port = "Com1"

                GD.ReceiveSMS = 5
                GD.FieldNo = 0
                GD.FieldChk = False

            End If

            RD.Close()

            RD = Nothing

        Catch ex As Exception
            GD.Errors.ErrLogger(ex.Message, Erl, "modMain", "readSettings", Nothing)
            ErrorMsgBox(ex.Message, GD.Title)


        End Try


    End Sub
    ''' <summary>
    ''' Shows frmMsgBox non-modally by default. With dialog set, its tmrClose timer is disabled and
    ''' the box is shown modally.
    ''' </summary>
    Sub ErrorMsgBox(ByVal msg As String, ByVal title As String, Optional ByVal dialog As Boolean = False)
        Dim msgBox As New frmMsgBox

        msgBox.Text = title & " - خطأ"

        msgBox.lblMsg.Text = msg
        msgBox.btnOK.Focus()

        If Not dialog Then
            msgBox.Show()
        Else
            msgBox.tmrClose.Enabled = False
            msgBox.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Kills every SupervisorTickets process and stops the SrvcTickets service if it is running. On
    ''' Error Resume Next skips any step that fails, such as a missing service.
    ''' </summary>
    Friend Sub closeSupervisorSMS()
        On Error Resume Next
2:
        Dim p() As Process = Process.GetProcessesByName("SupervisorTickets")

3:
        For Each p1 As Process In p
4:
            p1.Kill()
5:
        Next
        Dim sc As ServiceController = New ServiceController("SrvcTickets")

        If sc.Status = ServiceControllerStatus.Running Then

            sc.Stop()

        End If

    End Sub
    ''' <summary>
    ''' Turns each character into its Asc code with a leading space, so "AB" becomes " 65 66". On an
    ''' exception a message box is shown and the result stays unset.
    ''' </summary>
    Friend Function UrlEncoding(ByVal str)

        Dim temp = ""


        Dim iLen As Integer
        Dim iPos As Integer
        Dim result As Object
        Try
            iLen = Len(str)

            For iPos = 1 To iLen
                temp = temp & " " & Asc(Mid(str, iPos, 1))
            Next

            result = temp

        Catch ex As Exception
            MessageBox.Show(ex.ToString, GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        UrlEncoding = result

    End Function
    ''' <summary>
    ''' Finds the client for a phone number and returns a DataTable, or Nothing when no custom field
    ''' matches or a query fails, which also clears IntCon.
    ''' </summary>
    Friend Function getClientMobile(ByVal phoneNumber As String) As DataTable

        Try

            Dim rd As MySqlDataReader
            Dim sql As String
            Dim dt As New DataTable

            If GD.FieldChk Then
                ' Matches the number as given or as "0" plus its last 9 characters, so
                ' "966501234567" also matches "0501234567". Only the first matching row's relid is
                ' used.
                sql = "Select * from tblcustomfieldsvalues where " & _
                      " fieldid=" & GD.FieldNo.ToString & " and (value='" & MySqlHelper.EscapeString(If(phoneNumber, "")) & "' or value='0" & MySqlHelper.EscapeString(Right(phoneNumber, 9)) & "')"

                rd = GD.DB.ExecuteMySQL(sql, True, GD.ConMySQL)


                If rd.HasRows Then
                    sql = "Select * from tblclients where id=" & rd("relid").ToString
                    rd.Close()

                    dt = GD.DB.FillMySqlDT(sql)
                    Return dt
                Else
                    rd.Close()
                    Return Nothing
                End If
            Else
                ' Keeps only the digits and compares them as a number, so "+966 50 123" is
                ' searched as 96650123.
                sql = "Select id,firstname from tblclients where phonenumber=" & New String(If(phoneNumber, "").Where(AddressOf Char.IsDigit).ToArray())
                dt = GD.DB.FillMySqlDT(sql)
                Return dt
            End If


        Catch ex As Exception
            GD.IntCon = False
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Returns the client row, joined with its custom field FieldNo when FieldChk is set. On an
    ''' error it logs, shows a message and returns Nothing.
    ''' </summary>
    Friend Function getClientUserID(ByVal userID As Integer) As DataTable

        Try

            Dim sql As String
            Dim dt As New DataTable

            If GD.FieldChk Then
                sql = "Select * from tblcustomfieldsvalues,tblclients where tblcustomfieldsvalues.relid=tblclients.id" & _
                      " and fieldid=" & GD.FieldNo.ToString & " and relid=" & userID.ToString
            Else
                sql = "Select * from tblclients where id=" & userID.ToString
            End If

            dt = GD.DB.FillMySqlDT(sql)

            Return dt

        Catch ex As Exception

            GD.Errors.ErrLogger(ex.Message, Erl, frmMain.Name, "getClientUserID", Nothing)

            ErrorMsgBox(ex.Message, GD.Title)

        End Try
    End Function
    ''' <summary>
    ''' Reads SystemURL from tblconfiguration and returns "" when there is no row. A failure clears
    ''' IntCon and returns Nothing.
    ''' </summary>
    Friend Function getDomain()

        Try

            Dim sql As String

            sql = "Select * from tblconfiguration where setting='SystemURL'"

            Dim dt As New DataTable

            dt = GD.DB.FillMySqlDT(sql)



            If dt.Rows.Count > 0 Then

                Dim domain As String
                domain = convertBloB(dt.Rows(0).Item("value"))

                Return domain

            Else
                Return ""

            End If

        Catch ex As Exception
            GD.IntCon = False
        End Try


    End Function
    Friend Function convertBloB(ByVal value)

        Dim readBuffer() As Byte = Nothing

        readBuffer = CType(value, Byte())
        ' The value arrives as bytes, decoded with the system's default ANSI code page and
        ' normalized.
        Return System.Text.Encoding.Default.GetString(readBuffer).Normalize()

    End Function

    ''' <summary>
    ''' Returns True only when a response comes back from the fixed address. Any exception, such as
    ''' a timeout or DNS failure, gives False.
    ''' </summary>
    Friend Function CheckInternetConnection() As Boolean

        Dim LinkTarget As New Uri("http://www.yoursite.com/") 'Insert your own link here!!!

        Dim CheckingConnection As Net.WebRequest = Net.WebRequest.Create(LinkTarget)

        Try

            Dim response As Net.WebResponse = CheckingConnection.GetResponse()

            response.Close()
            CheckingConnection = Nothing


            Return True

        Catch ex As Exception

            CheckingConnection = Nothing

            Return False

        End Try

    End Function
    ''' <summary>
    ''' Asks the SMS gateway which sender names the account owns and loads them into the combo box.
    ''' The box is cleared first, so an empty user or password, a "1020" reply or an error leaves it
    ''' empty.
    ''' </summary>
    Friend Sub getCmbSmsSender(ByVal cmbSmsSender As Object, ByVal smsUser As String, ByVal smsPass As String)

        Try

            cmbSmsSender.Items.Clear()

            If smsUser = "" Or smsPass = "" Then
                Exit Sub


            End If

            Dim urlIn As String = "http://mobile.net.sa/sms/gw/?userName=" & smsUser.Trim & "&" & _
                    "userPassword=" & smsPass.Trim & "&" & _
                    "msg=.&numbers=966555555555&querysender=yes"

            Dim request As HttpWebRequest
            Dim response As HttpWebResponse = Nothing
            Dim reader As StreamReader

            ' Create the web request  
            request = DirectCast(HttpWebRequest.Create(urlIn), HttpWebRequest)

            ' Get response  
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            ' Get the response stream into a reader  
            reader = New StreamReader(response.GetResponseStream())

            ' Read the whole contents
            Dim result As String = reader.ReadToEnd()
            response.Close()
            If result = "1020" Then
                Exit Sub
            End If

            ' The reply is a list separated by "|", so "A|B" adds two items and selects the first.
            Dim s() As String = result.Split("|")
            For i As Integer = 0 To s.Length - 1
                cmbSmsSender.Items.Add(s(i))
            Next

            If cmbSmsSender.Items.Count > 0 Then
                cmbSmsSender.SelectedIndex = 0
            End If


        Catch ex As Exception
            GD.Errors.ErrLogger(ex.Message, Erl, "modMain", "getCmbSmsSender")

        End Try

    End Sub
    ''' <summary>
    ''' Works out how many SMS parts a message needs. Arabic text fits 70 characters in one part and
    ''' 67 per part beyond that; other text fits 160, then 134 per part. chrCount returns the raw
    ''' length.
    ''' </summary>
    Public Sub getMsgChrCount(ByVal msg As String, ByRef msgCount As Integer, ByRef chrCount As Integer)

        Dim l As Integer = Len(msg)
        Dim x As Integer

        If TestForUnicode(msg) Then

            Select Case True
                Case l < 71
                    x = 1
                Case Else
                    ' For example, 150 Arabic characters give Int(150/67) = 2 plus 1 for the
                    ' remainder, so 3 parts.
                    x = Int(l / 67) + IIf(l Mod 67 = 0, 0, 1)
            End Select

        Else

            Select Case True
                Case l < 161
                    x = 1
                Case Else
                    ' For example, 300 characters give Int(300/134) = 2 plus 1 for the 32 left
                    ' over, so 3 parts.
                    x = Int(l / 134) + IIf(l Mod 134 = 0, 0, 1)
            End Select
        End If

        ' An empty message counts as 0 parts, not 1.
        If l = 0 Then
            msgCount = 0
        Else
            msgCount = x
        End If


        chrCount = l

    End Sub
    ''' <summary>
    ''' Returns True as soon as one character appears in the Arabic letter list. An error jumps to
    ''' L0 and returns the default, False.
    ''' </summary>
    Private Function TestForUnicode(ByVal vStr As String) As Boolean

        Dim arabicLetters As String

        Dim phrase As String
        Dim i As Integer

        On Error GoTo L0

        arabicLetters = "دجحخهعغفقثصضذطكمنتالبيسشظزوةىلارؤءئآلآألأإلإ"

        For i = 1 To Len(vStr)

            phrase = Mid(vStr, i, 1)

            If InStr(arabicLetters, phrase) Then
                TestForUnicode = True
                Exit Function

            End If

        Next

        TestForUnicode = False

        On Error GoTo 0

        Exit Function

L0:

    End Function
    ''' <summary>
    ''' Opens frmRegister with the selected port in Tag. None means no key was accepted: the port
    ''' choice is cleared and the copy stays unregistered. OK stops frmMain's blinking warning and
    ''' registers the copy. Any other result disposes the form and returns False.
    ''' </summary>
    Friend Function chkRegister(cmbPorts) As Boolean
        Dim i As Integer = 1

        Try
            i = 2
            Dim prompt As New frmRegister
            i = 3
            prompt.Tag = cmbPorts.SelectedValue
            i = 4
            prompt.DialogResult = Windows.Forms.DialogResult.None
            i = 5

            Dim x As DialogResult
            x = prompt.ShowDialog()
            i = 6


            If x = Windows.Forms.DialogResult.None Then
                i = 7
                cmbPorts.SelectedIndex = -1
                i = 8
                cmbPorts.Text = ""
                i = 9

                GD.IsReg = False
                i = 10

                Return False

            ElseIf x = Windows.Forms.DialogResult.OK Then
                i = 12
                frmMain.tmrReg.Stop()
                i = 13
                frmMain.lblNotReg.Visible = False
                i = 14
                GD.IsReg = True

                i = 15
                prompt.Close()
                i = 16

                Return True
            Else
                i = 18
                prompt.Dispose()
                i = 19


            End If


        Catch ex As Exception
            i = 20
            GD.Errors.ErrLogger(ex.Message, Erl, "modMain", "chkRegister", Nothing)
            i = 21


        End Try



    End Function
    ''' <summary>
    ''' Lists modems through WMI as "AttachedTo|Name" pairs separated by commas, such as "COM3|Modem
    ''' A,COM4|Modem B", and hands the string to FillCombo once the trailing comma is dropped.
    ''' </summary>
    Friend Sub fillCmbPorts(ByVal cmbPorts As Object)

        Dim s As String = ""

        Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("select  * from Win32_POTSModem")

        For Each queryObj As ManagementObject In searcher.Get
            ' A modem reporting no properties ends the scan, so the combo box is not filled at
            ' all.
            If queryObj.Properties.Count <= 0 Then
                Exit Sub
            End If
            For Each pd As PropertyData In queryObj.Properties

                If pd.Name.ToUpper = "ATTACHEDTO" Then

                    s &= pd.Value.ToString & "|" & queryObj("Name").ToString

                    Exit For
                End If

            Next
            ' A comma is added even when a modem has no AttachedTo property, which leaves an empty
            ' entry in the list.
            s &= ","

        Next

        If s = "" Then Exit Sub
        clsPublic.General.FillCombo(s.Remove(s.Length - 1, 1), cmbPorts)

    End Sub
End Module
