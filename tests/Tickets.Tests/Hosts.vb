Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: the billing database, the local database file, the modem spool and the gateway
''' log of the stand-ins that stubs/hosts.sh starts, and the service started once as it starts itself.
''' </summary>
Public Module Hosts
    Public Const Mobile As String = "966501234567"
    Private serviceStarted As Boolean

    Public ReadOnly Property Mdb As String
        Get
            Return Path.Combine(Application.StartupPath, "Tickets.mdb")
        End Get
    End Property

    ' Runs SQL on the billing stand-in; @p0, @p1 ... take the values.
    Public Function Billing(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Using con As New MySqlConnection("server=127.0.0.1;port=3306;database=billing;user id=tickets;password=tickets;charset=utf8")
            con.Open()
            Dim cmd As New MySqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    Public Sub ResetBilling()
        For Each t In {"tblclients", "tblcustomfieldsvalues", "tblinvoices", "tblaccounts", "tbltickets", "tblticketreplies",
                       "tblticketdepartments", "tblknowledgebase", "tblaffiliates", "tblaffiliatesaccounts", "tblproducts", "tblhosting"}
            Billing("delete from " & t)
        Next
        Billing("insert into tblclients (id, firstname, phonenumber) values (1, 'Ahmad', @p0)", Mobile)
        ' The service reads the knowledge base once, at start.
        Billing("insert into tblknowledgebase (id, category, title) values (5, 3, 'reset password')")
    End Sub

    ' Runs SQL on the local database file directly.
    Public Function Local(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Using con As New SqliteConnection("Data Source=" & Mdb)
            con.Open()
            Dim cmd As New SqliteCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' A fresh Tickets.mdb with the settings of the stand-ins, then the service's own startup().
    ''' Its timers are stopped so that each test runs a tick itself.
    ''' </summary>
    Public Sub StartService()
        If serviceStarted Then Return
        ' Under the test host, Application.StartupPath is the host's folder: the schema and reports go there.
        For Each f In {"Tickets.sql", "rptInbox.rdlc", "rptSent.rdlc"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(Application.StartupPath, f), True)
        Next
        File.Delete(Mdb)
        Using con As New SqliteConnection("Data Source=" & Mdb)
            con.Open()
            Call New SqliteCommand(File.ReadAllText(Path.ChangeExtension(Mdb, ".sql")), con).ExecuteNonQuery()
        End Using
        Dim sec As New SrvcTickets.clsPublic.Security
        Local("update Settings set SmsUser='mobile', SmsPass=@p0, SmsSender='evtelor', Port='/dev/ttyACM0', ReceiveSMS=3600, ReSendOutBox=600, " &
              "EndSMS='Hosting Co', DBHost='127.0.0.1', DBName='billing', DBUsrName='tickets', DBUsrPass=@p1, TcktUserName='api', TcktPassword='apipass'",
              sec.EncryptPassword("mobile123"), sec.EncryptPassword("tickets"))
        ResetBilling()
        SrvcTickets.modMain.startup()
        With SrvcTickets.modMain.GD
            .tmrReadSMS.Dispose() : .tmrOpenTicket.Dispose() : .tmrInvoice.Dispose() : .tmrReSendOutBox.Dispose()
        End With
        serviceStarted = True
    End Sub

    ' Runs one of the service's private timer handlers.
    Public Function Tick(ByVal name As String) As Object
        Return GetType(SrvcTickets.modMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
    End Function

    ' An SMS arriving at the modem stand-in.
    Public Sub Receive(ByVal ParamArray pdus() As String)
        File.AppendAllLines(Environment.GetEnvironmentVariable("MODEM_SPOOL"), pdus)
    End Sub

    Public Function GatewayLog() As String()
        Dim log As String = Environment.GetEnvironmentVariable("GATEWAY_LOG")
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function
End Module
