Imports System.Windows.Forms
Imports Tickets

''' <summary>The client's screens and checks, with the stand-ins of stubs/hosts.sh.</summary>
Public Class ClientTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before each one. The client is
    ''' joined only once, and the three message tables are emptied so that counts and Rows(0) see
    ''' only the test's own rows.
    ''' </summary>
    Public Sub New()
        StartClient()
        Local("delete from Inbox") : Local("delete from OutBox") : Local("delete from Sent")
    End Sub

    Private Shared Sub Trial(ByVal t1 As String, ByVal t2 As String)
        Try
            ' DeleteSetting raises an error when the section does not exist yet, so that error is
            ' ignored.
            DeleteSetting("M", "Tckt")
        Catch
        End Try
        Dim sec = modMain.GD.Security
        ' Nothing leaves a value absent. Dates are stored encrypted, matching how T1 is later read
        ' back through DecryptPassword.
        If t1 IsNot Nothing Then SaveSetting("M", "Tckt", "T1", sec.EncryptPassword(t1))
        If t2 IsNot Nothing Then SaveSetting("M", "Tckt", "T2", sec.EncryptPassword(t2))
        modMain.GD.IsReg = False : modMain.GD.IsTrial = False
    End Sub

    <Fact>
    Public Sub TrialStartsRunsAndEnds()
        ' First run: the prompt starts the trial.
        Trial(Nothing, Nothing)
        ' Queued before chkIsTrial, which does not return while the modal license window is open.
        ' The timer fires inside that modal loop and presses OK.
        WhenShown(Of frmLicense)(Sub(f) f.btnOK.PerformClick())
        modMain.chkIsTrial()
        Assert.True(modMain.GD.IsTrial And modMain.GD.IsReg)
        Assert.Equal("تذاكر SMS - تجريبية - باقي 29 يوم ", Global.Tickets.My.MyProject.Forms.frmMain.Text)
        ' Ten days into the trial: no prompt, 19 days left.
        Trial(CStr(Today), CStr(Today.AddDays(-10)))
        ' No handler is queued here, and a modal prompt would never close, so reaching the asserts
        ' shows that none appeared.
        modMain.chkIsTrial()
        Assert.True(modMain.GD.IsReg)
        ' 29 days left on the first day, minus 10 elapsed, is 19.
        Assert.Equal(19, modMain.GD.RemDays)
        ' After 30 days, and with the clock set back, the prompt no longer offers the trial.
        For Each dates In {({CStr(Today), CStr(Today.AddDays(-31))}), ({CStr(Today.AddDays(1)), CStr(Today.AddDays(-5))})}
            Trial(dates(0), dates(1))
            Dim offered As Boolean = True
            WhenShown(Of frmLicense)(Sub(f)
                                         offered = f.opTrial30.Enabled
                                         f.btnOK.PerformClick()
                                     End Sub)
            modMain.chkIsTrial()
            Assert.False(offered)
            Assert.False(modMain.GD.IsReg)
        Next
        ' The refused cases leave T1 decrypting to "End", not to a date.
        Assert.Equal("End", modMain.GD.Security.DecryptPassword(GetSetting("M", "Tckt", "T1")))
    End Sub

    <Fact>
    Public Sub MainWindowStopsTheServiceOfACopyNotRegistered()
        modMain.GD.UCInbox = New ucInbox
        ' In each pass the test expects chkService to leave running a service whose pid ServicePid
        ' reads. Only opening and closing frmMain comes between reading that pid and the assert.
        For Each registered In {True, False}
            SupervisorTickets.modMain.chkService()
            Dim service = Process.GetProcessById(SupervisorTests.ServicePid())
            modMain.GD.IsReg = registered
            Dim f As New frmMain
            f.Show()
            f.Close()
            Assert.Equal(registered, Not service.HasExited)
        Next
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionFromSettings()
        Assert.Equal("0.1 Beta", Host(New ucAbout).lblVersion.Text)
    End Sub

    <Fact>
    Public Sub RegisterShowsTheModemSerialAndRefusesAWrongKey()
        Trial(Nothing, Nothing)
        ' Tag carries the modem's port. Show runs Load, which must put that modem's serial into
        ' txtModemSerial.
        Dim f As New frmRegister With {.Tag = "/dev/ttyACM0"}
        f.Show()
        Assert.Equal("356938035643809", f.txtModemSerial.Text.Trim)
        Assert.Equal(12, {f.txtSerial1, f.txtSerial2, f.txtSerial3, f.txtSerial4, f.txtSerial5, f.txtSerial6, f.txtSerial7,
                          f.txtSerial8, f.txtSerial9, f.txtSerial10, f.txtSerial11, f.txtSerial12}.Where(Function(t) t.Text.Length = 1).Count)
        f.txtKey1.Text = "ABCD" : f.txtKey2.Text = "EFGH" : f.txtKey3.Text = "JKLM" : f.txtKey4.Text = "NPQR"
        ' Queued before the click, so that a modal message box raised by the refusal is closed
        ' with OK and PerformClick returns.
        Answer(DialogResult.OK)
        f.btnOK.PerformClick()
        Assert.NotEqual(DialogResult.OK, f.DialogResult)
        Assert.Equal("0", GetSetting("M", "Tckt", "R", "0"))
        Assert.False(modMain.GD.IsReg)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ClassesCheckPrefixesAndAddUpdateDelete()
        Local("delete from Classes") : Local("delete from SMSStart")
        Local("insert into SMSStart values (9, 'قديم')")
        Billing("delete from tblticketdepartments")
        Billing("insert into tblticketdepartments values (2, 'Support'), (3, 'Sales')")
        Dim uc = Host(New ucClasses)
        ' The cases are an empty text, a text with a space, the letter that the service's question
        ' messages begin with, and department 9's stored prefix. Answer is queued only where a
        ' message box is expected, because a leftover timer would close a later modal window.
        For Each refused In {"", "a b", "س", "قديم"}
            If refused <> "" Then Answer(DialogResult.OK)
            uc.txtStartSMS.Text = refused
            uc.btnAddStart.PerformClick()
            Assert.Equal(0, uc.lstStartSMS.Items.Count)
        Next
        uc.txtStartSMS.Text = "دعم"
        uc.btnAddStart.PerformClick()
        uc.cmbDeptNo.SelectedValue = "3"
        uc.txtClassName.Text = "Sales team"
        uc.btnSave.PerformClick()
        Assert.Equal("3:Sales team", Local("select DeptNo || ':' || ClassName from Classes").Rows(0)(0))
        Assert.Equal("3:دعم", Local("select DeptNo || ':' || SMSStart from SMSStart where DeptNo=3").Rows(0)(0))
        ' The private handler runs as a click on row 0, the only class, would, with the grid as
        ' sender.
        Run(uc, "dg_CellClick", uc.dg, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("دعم", uc.lstStartSMS.Items(0))
        uc.txtClassName.Text = "Sales"
        uc.btnSave.PerformClick()
        ' The empty table after a single delete below shows that this save changed the row rather
        ' than adding one.
        Assert.Equal("3:Sales", Local("select DeptNo || ':' || ClassName from Classes").Rows(0)(0))
        Run(uc, "dg_CellClick", uc.dg, New DataGridViewCellEventArgs(0, 0))
        ' After New the combo shows another department; the grid's row is the one deleted.
        uc.btnNew.PerformClick()
        ' Queued first because the confirmation is modal and PerformClick waits for it to close.
        Answer(DialogResult.Yes)
        uc.btnDelete.PerformClick()
        Assert.Equal(0, Local("select * from Classes").Rows.Count)
        ' The row left is department 9's seeded prefix; the class's own prefix went with the
        ' class.
        Assert.Equal(1, Local("select * from SMSStart").Rows.Count)
    End Sub

    <Fact>
    Public Sub SettingsSavedAreReadBackByBothPrograms()
        Dim uc = Host(New ucSettings)
        Assert.Equal({"evtelor", "Tickets"}, uc.cmbSmsSender.Items.Cast(Of String).ToArray)
        Assert.Equal("/dev/ttyACM0", uc.cmbPorts.SelectedValue)
        uc.txtEndSMS.Text = "شركة الاستضافة"
        uc.cmbSmsSender.Text = "Tickets"
        uc.btnSave.PerformClick()
        ' Blanked so that the values compared below must come back from the database through
        ' readSettings.
        modMain.GD.EndSMS = "" : modMain.GD.SmsPass = ""
        modMain.readSettings()
        Assert.Equal({"شركة الاستضافة", "Tickets", "mobile123", "tickets", "/dev/ttyACM0"},
                     {modMain.GD.EndSMS, modMain.GD.SmsSender, modMain.GD.SmsPass, modMain.GD.DBUsrPass, modMain.GD.Port})
        Dim stored = Local("select SmsPass, DBUsrPass from Settings").Rows(0)
        ' The SMS password is not stored as plain text, and the database password the client saved
        ' decrypts with the service's Security.
        Assert.NotEqual("mobile123", stored(0))
        Assert.Equal("tickets", New SrvcTickets.clsPublic.Security().DecryptPassword(CStr(stored(1))))
        uc.cmbSmsSender.Text = "evtelor"
        uc.btnSave.PerformClick()
    End Sub

    <Fact>
    Public Sub MessageCountsForArabicAndLatin()
        Dim msgs, chars As Integer
        ' Each case is a character, a length and the expected message count. Arabic text makes 1
        ' message at 70 characters, 2 at 71 and 3 at 140, so a part of a longer message holds
        ' fewer than 70. Latin text fits 160 in one message, and 161 needs two. Empty text gives
        ' zero of both.
        For Each c In {({"س", 70, 1}), ({"س", 71, 2}), ({"س", 140, 3}), ({"a", 160, 1}), ({"a", 161, 2}), ({"a", 0, 0})}
            modMain.getMsgChrCount(New String(CStr(c(0)), CInt(c(1))), msgs, chars)
            Assert.Equal({CInt(c(2)), CInt(c(1))}, {msgs, chars})
        Next
    End Sub

    Private Shared Function Shown(ByVal dg As DataGridView, ByVal col As String) As String()
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray
    End Function

    <Fact>
    Public Sub InboxListAndReportShowTodaysMessagesOnly()
        ' Dates are stored as dd/MM/yyyy text with a 12-hour hh. The second date takes the thread
        ' culture StartClient set, which has the same day-first pattern.
        Dim today As String = Now.ToString("dd/MM/yyyy hh:mm:ss", Globalization.CultureInfo.CreateSpecificCulture("en-us"))
        Local("insert into Inbox (ID, MobileNo, Msg, MsgDate) values (1, @p0, 'today', @p1)", Mobile, today)
        Local("insert into Inbox (ID, MobileNo, Msg, MsgDate) values (2, @p0, 'older', @p1)", Mobile, Now.AddDays(-3).ToString("dd/MM/yyyy hh:mm:ss"))
        Dim uc = Host(New ucInbox)
        Assert.Equal({"today"}, Shown(uc.dg, "Msg"))
        Dim title As String = "", rows As String() = Nothing
        ' WhenShown looks only at modal windows, so the report must open modally for this handler
        ' to fire.
        WhenShown(Of frmReport)(Sub(f)
                                    title = f.rptViewer.lblTitle.Text
                                    rows = Shown(f.rptViewer.grid, "Msg")
                                    f.Close()
                                End Sub)
        uc.btnReport.PerformClick()
        Assert.Equal("تقرير الرسائل الواردة", title)
        Assert.Equal({"today"}, rows)
    End Sub

    <Fact>
    Public Sub AnswerOfTheServiceShowsAsReplyAndIsDeletedWithItsMessage()
        Local("insert into Sent (ID, MobileNo, Msg, InboxID) values (50, '1', 'other answer', 99)")
        Local("insert into Inbox (ID, MobileNo, Msg, MsgDate) values (7, '966500000000', 'دعم help', @p0)", Now.ToString("dd/MM/yyyy hh:mm:ss"))
        ' As ServiceTests shows, the first tick queues a reply naming inbox row 7 and the second
        ' sends it into Sent.
        Tick("tmrOpenTicket_Tick")
        Tick("tmrReSendOutBox_Tick")
        Dim uc = Host(New ucInbox)
        uc.dg.CurrentCell = uc.dg.Rows(0).Cells(1)
        Dim reply As String = ""
        WhenShown(Of frmShowReply)(Sub(f)
                                       reply = f.txtReply.Text
                                       f.Close()
                                   End Sub)
        uc.mnuReply.PerformClick()
        Assert.StartsWith("نأسف رقم الجوال غير صحيح", reply)
        CType(uc.dg.DataSource, DataTable).Rows(0)("ColChk") = True
        Answer(DialogResult.Yes)
        uc.btnDelete.PerformClick()
        Assert.Equal(0, Local("select * from Inbox").Rows.Count)
        ' Sent keeps only the other answer, so the reply to row 7 was deleted together with its
        ' message.
        Assert.Equal({"other answer"}, Local("select Msg from Sent").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    End Sub

    <Fact>
    Public Sub ListsGoOnAfterADeleteReloadsThem()
        Dim inbox As New ucInbox, outBox As New ucOutBox, sent As New ucSent
        DeleteAndClickOn(inbox, inbox.dg, inbox.btnDelete)
        DeleteAndClickOn(outBox, outBox.dg, outBox.btnDelete)
        DeleteAndClickOn(sent, sent.dg, sent.btnDelete)
    End Sub

    ' Clicks a row's text, ticks the last of three rows, deletes it, then clicks another row's text.
    Private Shared Sub DeleteAndClickOn(ByVal screen As Control, ByVal dg As DataGridView, ByVal btnDelete As ToolStripButton)
        For id = 1 To 3
            ' TypeName minus its first two letters is the table name: ucInbox gives Inbox, and
            ' ucSent gives Sent.
            Local("insert into " & TypeName(screen).Substring(2) & " (ID, MobileNo, Msg, MsgDate) values (@p0, @p1, 'm', @p2)", id, Mobile, Now.ToString("dd/MM/yyyy hh:mm:ss"))
        Next
        Host(screen)
        Click(dg, 3, 0)
        Click(dg, 0, 2)
        Answer(DialogResult.Yes)
        btnDelete.PerformClick()
        ' This click comes after the delete has reloaded the list, and it must still make row 1 of
        ' the two rows left current.
        Click(dg, 3, 1)
        Assert.Equal({1, 2}, {dg.CurrentCell.RowIndex, dg.RowCount})
    End Sub

    Private Shared Sub Click(ByVal dg As DataGridView, ByVal col As Integer, ByVal row As Integer)
        Dim cell = dg.GetCellDisplayRectangle(col, row, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        ' The grid's protected mouse handlers, reachable through NonPublic binding, run in a real
        ' click's order. The grid therefore moves its current cell and toggles ticks as it would
        ' for a user.
        Run(dg, "OnMouseDown", e) : Run(dg, "OnMouseUp", e) : Run(dg, "OnMouseClick", e)
    End Sub

    <Fact>
    Public Sub ReplyIsQueuedWithItsWholeText()
        Dim f As New frmReply With {.Tag = Mobile}
        f.Show()
        ' The text holds "|", the separator of the field and value lists that ExecuteNonQuery
        ' takes in ServiceTests. The queued Msg must begin with the whole text.
        f.txtMsg.Text = "نعم | لا"
        f.btnSend.PerformClick()
        Dim queued = Local("select MobileNo, Msg from OutBox").Rows
        Assert.Equal(Mobile, queued(0)(0))
        Assert.StartsWith("نعم | لا" & vbNewLine, CStr(queued(0)(1)))
    End Sub

    <Fact>
    Public Sub UnpaidInvoicesAreNotifiedOncePerClient()
        Billing("delete from tblinvoices")
        ' Invoice 60 belongs to client 99, who has no client row; invoices 61 and 62 belong to
        ' client 1.
        Billing("insert into tblinvoices values (60, 99, curdate(), curdate(), 9, 'Unpaid', ''), (61, 1, curdate(), curdate(), 100, 'Unpaid', ''), " &
                "(62, 1, curdate(), curdate(), 50, 'Unpaid', '')")
        Dim uc = Host(New ucProcedures)
        Answer(DialogResult.OK)
        uc.btnForAll.PerformClick()
        Dim queued = Local("select Msg, MsgDate from OutBox").Rows
        ' Exactly one message goes out, for client 1, naming its first invoice, 61 for 100.00.
        ' Client 99 gets no message, and invoice 62 gets no second one.
        Assert.Equal(1, queued.Count)
        Assert.Contains("نشعركم بصدور فاتورة رقم 61 بمبلغ 100.00", CStr(queued(0)(0)))
        Dim at As Date = Date.ParseExact(CStr(queued(0)(1)), "dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        Assert.True(Math.Abs((Now - at).TotalMinutes) < 1)
    End Sub

    <Fact>
    Public Sub BulkSmsIsQueuedToTheTickedClients()
        Billing("delete from tblproducts") : Billing("delete from tblhosting") : Billing("delete from tblclients where id=2")
        Billing("insert into tblclients values (2, 'Sara', '966511111111')")
        Billing("insert into tblproducts values (1, 'Hosting')")
        ' There are three hosting rows for two clients, one row suspended, and the prepared list
        ' must show two clients.
        Billing("insert into tblhosting (userid, packageid, domainstatus) values (1, 1, 'Active'), (2, 1, 'Active'), (2, 1, 'Suspended')")
        Dim uc = Host(New ucProcedures)
        Run(uc, "refCmbProducts")
        uc.cmbProducts.SelectedValue = "1"
        uc.btnPreparing.PerformClick()
        Dim clients = CType(uc.dgMobiles.DataSource, DataTable)
        Assert.Equal(2, clients.Rows.Count)
        clients.Select("Name='Sara'")(0)("Chk") = True
        uc.txtSmsBody.Text = "مرحبا <Name>"
        Answer(DialogResult.OK)
        uc.btnSendSms.PerformClick()
        Dim queued = Local("select MobileNo, Msg from OutBox").Rows
        Assert.Equal(1, queued.Count)
        Assert.Equal("966511111111", queued(0)(0))
        ' <Name> is replaced by the client's name, and only the ticked client's number is queued.
        Assert.StartsWith("مرحبا Sara", CStr(queued(0)(1)))
    End Sub
End Class
