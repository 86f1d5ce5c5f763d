' Builds SMS messages for hosting clients and queues them as rows in the OutBox table. There are
' two routes. The bulk button notifies clients with an unpaid invoice, once per mobile number in a
' run. The manual route first prepares a deduplicated, checkable client list for the chosen
' product and status, then queues one typed text for each checked row, filling in each client's
' name. The shared tables dtAllClients and dtSentAll carry state between handlers, and the Load
' handler must create dtSentAll before the bulk button runs.
Imports System.Data.DataColumn
Imports System.Data.DataTable
Imports System.Globalization

Public Class ucProcedures

    ''' <summary>
    ''' Returns today's day, month and year through the ByRef arguments, reading Now in both
    ''' branches; the GregorianCalendar branch is taken only when the current year reads below 1900.
    ''' Any exception is logged under the name modMain and not rethrown.
    ''' </summary>
    Friend Sub GetDate(ByRef d As Integer, ByRef m As Integer, ByRef y As Integer)
1:
        Try
2:
3:
            If Year(Now.Date) < 1900 Then
4:
                Dim gr As New GregorianCalendar

5:              d = gr.GetDayOfMonth(Now)
6:              m = gr.GetMonth(Now)
7:              y = gr.GetYear(Now)
8:
            Else
9:              d = DateAndTime.Day(Now)
10:             m = Month(Now)
11:             y = Year(Now)
12:
            End If
13:
        Catch ex As Exception
14:         GD.Errors.ErrLogger(ex.Message, Erl(), "modMain", "GetDate")
15:
        End Try
    End Sub
    ''' <summary>
    ''' Queues one message as a row in the OutBox table, with its ID taken from GD.DB.GetMax on
    ''' OutBox.ID; both send routes funnel through this method, and nothing here contacts an SMS
    ''' service.
    ''' </summary>
    Private Function SaveOutBox(ByVal mobileNo As String, ByVal sms As String)
        Dim Id As Integer = GD.DB.GetMax("OutBox", "ID")
        Dim HistValues As String
        Dim HistFields As String
        ' The fixed en-US culture keeps digits and separators the same whatever the machine's
        ' region. HH is the 24-hour hour.
        Dim msgDate As String = Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.CreateSpecificCulture("en-us"))

        ' The field names and values are paired by position, five of each, separated by "|". The
        ' text goes last, so a "|" in it stays in the text.
        HistFields = "ID|MobileNo|Sender|MsgDate|Msg"
        ' The Sender field always takes GD.SmsSender; cmbSmsSender is not read here.
        HistValues = Id.ToString & "|" & mobileNo & "|" & GD.SmsSender & "|" & msgDate & "|" & sms

        GD.DB.ExecuteNonQuery("Add", "OutBox", HistFields, HistValues, "")
    End Function

    ''' <summary>
    ''' Notifies clients with unpaid invoices of each invoice's number and total. For every invoice
    ''' the client is looked up by UserID, and a mobile is used only if it is numeric and not yet in
    ''' dtSentAll. A client with several unpaid invoices is therefore told only about the first one
    ''' reached. Every skip jumps to label 25, which still pumps messages and advances the progress
    ''' bar, so prog ends at one step per invoice.
    ''' </summary>
    Private Sub btnForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForAll.Click
        Dim d As Integer
        Dim m As Integer
        Dim y As Integer
        Dim TodayDate As String
        Dim dtInvs As DataTable
        Dim SQl As String
        Dim dtMobileNo As DataTable
        Dim MyMobNo As String
        Dim Client As String
        Dim smsBody As String

1:
        Try
2:
3:          GetDate(d, m, y)

4:          TodayDate = d.ToString("00") & "/" & m.ToString("00") & "/" & y.ToString("00")

5:          SQl = "Select * from tblinvoices where status='Unpaid' "
6:          dtInvs = New DataTable
7:          dtInvs = GD.DB.FillMySqlDT(SQl)

8:          prog.Visible = True
9:          prog.Maximum = dtInvs.Rows.Count
            prog.Value = 0
10:
            For i As Integer = 0 To dtInvs.Rows.Count - 1
11:
12:             dtMobileNo = New DataTable
13:             dtMobileNo = getClientUserID(dtInvs.Rows(i).Item("UserID"))

                ' GD.FieldChk chooses the "value" column or the "phonenumber" column as the mobile
                ' source. Only row 0 is read. An invoice whose client has no row is skipped.
                If dtMobileNo.Rows.Count = 0 Then GoTo 25
                If GD.FieldChk Then
14:                 MyMobNo = convertBloB(dtMobileNo.Rows(0).Item("value"))
15:
                    If Not IsNumeric(MyMobNo) Then
                        GoTo 25
                    End If
16:
                    ' dtSentAll.Select compares the stored text exactly, so 0501 and 501 count as
                    ' different numbers.
                    If dtSentAll.Select("Mobile='" & MyMobNo & "'").Length > 0 Then
                        GoTo 25
                    End If
                Else
                    MyMobNo = convertBloB(dtMobileNo.Rows(0).Item("phonenumber"))
                    If Not IsNumeric(MyMobNo) Then
                        GoTo 25
                    End If
                    If dtSentAll.Select("Mobile='" & MyMobNo & "'").Length > 0 Then
                        GoTo 25
                    End If
                End If

17:             Client = convertBloB(dtMobileNo.Rows(0).Item("firstname"))
18:             smsBody = "عزيزي العميل " & Client & " نشعركم بصدور فاتورة رقم " & dtInvs.Rows(i).Item("id").ToString
19:             smsBody = smsBody & " بمبلغ " & dtInvs.Rows(i).Item("total").ToString & vbNewLine

20:             smsBody &= GD.EndSMS
21:             SaveOutBox(MyMobNo, smsBody)

22:
                ' Recording the mobile after queuing is what blocks further messages to it in this
                ' run; dtSentAll is cleared after the loop, so a second click messages everyone
                ' again.
                Dim row As DataRow = dtSentAll.NewRow()
23:             row("Mobile") = MyMobNo
24:             dtSentAll.Rows.Add(row)
25:             System.Windows.Forms.Application.DoEvents()
26:             prog.Value += 1
27:
            Next

28:         dtSentAll.Rows.Clear()

29:         prog.Visible = False

30:         MsgBox("تم ارسال الرسائل بنجاح ...!!!", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, GD.Title)

31:
        Catch ex As Exception
32:         MsgBox("حدث خطأ" & vbNewLine & ex.Message, MsgBoxStyle.Critical, GD.Title)
33:         GD.Errors.ErrLogger(ex.Message, Erl(), Me.Name, "btnForAll_Click")
34:         prog.Value = 0
35:         prog.Visible = False
36:
        End Try
    End Sub
    ''' <summary>
    ''' Client list for the manual route: filled by btnPreparing_Click, shown in dgMobiles, and read
    ''' back by btnSendSms_Click together with the Chk values the user ticks in the grid.
    ''' </summary>
    Dim dtAllClients As New DataTable
    ''' <summary>
    ''' Mobiles already messaged during the current bulk run; the Load handler creates it with a
    ''' single string column, Mobile.
    ''' </summary>
    Dim dtSentAll As DataTable

    ''' <summary>
    ''' Fills the status and sender lists and creates dtSentAll; errors are logged, not shown to the
    ''' user.
    ''' </summary>
    Private Sub ucProcedures_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
1:
        Try
2:          refcmbStatus()
3:          getCmbSmsSender(cmbSmsSender, GD.SmsUser, GD.SmsPass)
4:          dtSentAll = New DataTable
5:          dtSentAll.Columns.Add("Mobile")
6:
        Catch ex As Exception
7:          GD.Errors.ErrLogger(ex.Message, Erl(), Me.Name, "ucProcedures_Load")
8:
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 is the all-statuses entry. btnPreparing_Click filters by the status text only when
    ''' SelectedIndex is above 0; otherwise it uses the same six statuses listed here.
    ''' </summary>
    Private Sub refcmbStatus()
        cmbStatus.Items.Clear()

        cmbStatus.Items.Add("(الكل)")
        cmbStatus.Items.Add("Pending")
        cmbStatus.Items.Add("Active")
        cmbStatus.Items.Add("Suspended")
        cmbStatus.Items.Add("Terminated")
        cmbStatus.Items.Add("Cancelled")
        cmbStatus.Items.Add("Fraud")

        cmbStatus.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Loads tblproducts in id order into a two-column table bound to cmbProducts, displaying Name
    ''' and returning ID as SelectedValue, which btnPreparing_Click converts with CInt. Any
    ''' exception is caught and ignored.
    ''' </summary>
    Private Sub refCmbProducts()
1:
        Try
2:
            Dim dtProducts As New DataTable
3:          dtProducts.Columns.Add("ID")
4:          dtProducts.Columns.Add("Name")
5:
            Dim SQl As String = "Select * from tblproducts order by id"
6:
            Dim dtr As MySql.Data.MySqlClient.MySqlDataReader = GD.DB.ExecuteMySQL(SQl, False, GD.ConMySQL)
7:
8:
            While dtr.Read
9:
                Dim Row As DataRow = dtProducts.NewRow
10:             Row("ID") = dtr("id")
11:             Row("Name") = convertBloB(dtr("name"))
12:             dtProducts.Rows.Add(Row)
13:             Application.DoEvents()
14:
            End While
15:         cmbProducts.DataSource = dtProducts
16:         cmbProducts.DisplayMember = "Name"
17:         cmbProducts.ValueMember = "ID"
18:         dtr.Close()
19:
        Catch ex As Exception
20:
        End Try
    End Sub

    ''' <summary>
    ''' Builds the checkable client list for the selected product and status. Each hosting row's
    ''' userid is resolved to a client, and the mobile comes from the column chosen by GD.FieldChk.
    ''' A mobile already in dtAllClients is not added again, so the list holds one row per distinct
    ''' number. Unlike the bulk route, the mobile is not checked for being numeric.
    ''' </summary>
    Private Sub btnPreparing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreparing.Click
1:
        Try
2:          btnPreparing.Enabled = False
3:
            Dim SQL As String
4:
            ' For example, choosing Active yields domainstatus='Active', while the all entry lists
            ' all six statuses explicitly.
            If cmbStatus.SelectedIndex > 0 Then
5:              SQL = "Select distinct * from tblhosting where packageid=" & CInt(cmbProducts.SelectedValue).ToString & " and domainstatus='" & cmbStatus.Text & "'"
6:
            Else
7:              SQL = "Select distinct * from tblhosting where packageid=" & CInt(cmbProducts.SelectedValue).ToString & " and domainstatus in ('Pending','Active','Suspended','Terminated','Cancelled','Fraud')"
8:
            End If
9:
            Dim dtProducts As New DataTable
10:         dtProducts = GD.DB.FillMySqlDT(SQL)
11:
            Dim count As Integer = 0
12:         dtAllClients = New DataTable
13:
            ' Chk is the only editable column, a Boolean defaulting to False, so nothing is queued
            ' until the user ticks rows; Name and Mobile are read-only in the grid.
            Dim col As DataColumn
14:         col = New DataColumn
15:         col.ColumnName = "Chk"
16:         col.DataType = System.Type.GetType("System.Boolean")
17:         col.ReadOnly = False
18:         col.DefaultValue = False
19:         dtAllClients.Columns.Add(col)
20:         dtAllClients.Columns.Add("Name").ReadOnly = True
21:         dtAllClients.Columns.Add("Mobile").ReadOnly = True
22:         dgMobiles.DataSource = Nothing
23:
            Dim dtMobileNo As DataTable
            Dim mobile As String
24:         prog.Visible = True
25:         prog.Maximum = dtProducts.Rows.Count
26:
            For count = 0 To dtProducts.Rows.Count - 1
27:             dtMobileNo = New DataTable
28:             dtMobileNo = getClientUserID(dtProducts.Rows(count).Item("userid"))
                ' A hosting row with no client row jumps to label 38, which still advances the
                ' progress bar.
                If dtMobileNo.Rows.Count = 0 Then GoTo 38
                If GD.FieldChk Then
29:                 mobile = convertBloB(dtMobileNo.Rows(0).Item("value"))
                Else
                    mobile = convertBloB(dtMobileNo.Rows(0).Item("phonenumber"))
                End If
30:
                If dtAllClients.Select("Mobile='" & mobile & "'").Length <= 0 Then
31:
                    Dim row As DataRow = dtAllClients.NewRow()
32:                 row("Chk") = False
33:                 row("Mobile") = mobile
34:                 row("Name") = convertBloB(dtMobileNo.Rows(0).Item("firstname"))
35:                 dtAllClients.Rows.Add(row)
                End If

36:             dtAllClients.Dispose()
37:             dtMobileNo = Nothing
38:             prog.Value += 1
39:             System.Windows.Forms.Application.DoEvents()
40:
            Next

41:         dgMobiles.DataSource = dtAllClients
42:         Me.dgMobiles.Refresh()
            ' Widths are set after binding because the grid builds its columns from the table when
            ' DataSource is assigned.
            Me.dgMobiles.Columns("Chk").Width = 50
            Me.dgMobiles.Columns("Name").Width = 80
43:         lblClientsNum.Text = dtAllClients.Rows.Count

44:
            ' With no hosting rows the prepare button is re-enabled and sending stays off.
            ' Otherwise the sending controls are enabled and btnPreparing stays disabled until a
            ' product or status change re-enables it.
            If dtProducts.Rows.Count = 0 Then
45:             btnPreparing.Enabled = True
46:
            Else
47:             btnSendSms.Enabled = True
48:             txtSmsBody.Enabled = True
49:             cmbSmsSender.Enabled = True
50:             btnClientName.Enabled = True
51:
            End If
52:         dtProducts.Dispose()
53:         dtProducts = Nothing
54:         prog.Value = 0
55:         prog.Visible = False
56:
        Catch ex As Exception
57:         prog.Value = 0
58:         prog.Visible = False
59:         btnPreparing.Enabled = True
60:
        End Try
    End Sub

    Private Sub cmbProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProducts.Click

    End Sub
    ''' <summary>
    ''' Reloads the product list each time the combo gets focus, showing the wait form and keeping
    ''' the combo disabled meanwhile.
    ''' </summary>
    Private Sub cmbProducts_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProducts.GotFocus
        frmWait.Show()
        frmWait.Refresh()
        cmbProducts.Enabled = False
        refCmbProducts()
        cmbProducts.Enabled = True
        frmWait.Close()
    End Sub

    ''' <summary>
    ''' A new product or status invalidates the prepared list. The grid is unbound, the count is
    ''' reset and the sending controls are disabled, so Prepare must run again before sending.
    ''' </summary>
    Private Sub cmbProducts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProducts.SelectedIndexChanged
        btnPreparing.Enabled = True
        btnSendSms.Enabled = False
        txtSmsBody.Enabled = False
        cmbSmsSender.Enabled = False
        btnClientName.Enabled = False
        lblClientsNum.Text = 0
        dgMobiles.DataSource = Nothing
        txtSmsBody.Text = ""

        ' The guard matters because setting SelectedIndex to 0 on an empty combo throws.
        If cmbSmsSender.Items.Count > 0 Then
            cmbSmsSender.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStatus.SelectedIndexChanged
        ' Reuses the product handler so a status change resets the same state.
        cmbProducts_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btnClientName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientName.Click
        ' Appends the <Name> placeholder, which btnSendSms_Click replaces with each checked
        ' client's Name.
        txtSmsBody.Text &= "<Name>"
    End Sub

    Private Sub txtSmsBody_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSmsBody.TextChanged

        ' Recounts on every edit, passing the text together with the current texts of the two
        ' count labels to getMsgChrCount.
        getMsgChrCount(txtSmsBody.Text, lblMsgCount.Text, lblChrCount.Text)

    End Sub

    ''' <summary>
    ''' Queues the typed text for each checked row of dtAllClients. The body is trimmed before
    ''' &lt;Name&gt; is replaced, and GD.EndSMS is then added on a new line. For example, "Hi
    ''' &lt;Name&gt; " for a row whose Name is ABC becomes "Hi ABC", a line break and the ending.
    ''' Unchecked rows still advance the progress bar, whose maximum is the full row count.
    ''' </summary>
    Private Sub btnSendSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendSms.Click
1:
        Try
2:          prog.Visible = True
3:          prog.Maximum = dtAllClients.Rows.Count
            prog.Value = 0
4:
            For i As Integer = 0 To dtAllClients.Rows.Count - 1
                ' Chk is a Boolean column defaulting to False, so rows the user never ticked are
                ' passed over.
                If dtAllClients.Rows(i).Item("Chk") Then
                    Dim smsBody As String
5:                  smsBody = txtSmsBody.Text.Trim.Replace("<Name>", dtAllClients.Rows(i).Item("Name")) & vbNewLine & GD.EndSMS
6:                  SaveOutBox(dtAllClients.Rows(i).Item("Mobile"), smsBody)
                End If
7:              System.Windows.Forms.Application.DoEvents()
8:              prog.Value += 1
9:
            Next

10:         prog.Visible = False
11:         MsgBox("تم ارسال الرسالة بنجاح...!!!", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, GD.Title)
12:
        Catch ex As Exception
13:         GD.Errors.ErrLogger(ex.Message, Erl(), Me.Name, "btnSendSms_Click")
14:         prog.Visible = False
15:         prog.Value = 0
16:
        End Try
    End Sub

End Class
