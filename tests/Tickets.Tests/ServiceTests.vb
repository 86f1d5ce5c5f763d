Imports SrvcTickets.SMS.Decoder

''' <summary>The service's jobs, run through startup() and its own timer handlers.</summary>
Public Class ServiceTests
    ''' <summary>
    ''' Received-message PDUs in hex. The tests expect Hello and Arabic to be single messages, Part1
    ''' and Part2 the two parts of one long message, and Pipe a text holding "|".
    ''' </summary>
    Private Const Hello As String = "07911326040000F0040C916956103254760000622151220000000BC8329BFD06DDDF723619"
    Private Const Arabic As String = "07911326040000F0040C916956103254760008622151220000000C063300200633062406270644"
    Private Const Part1 As String = "07911326040000F0440C91695610325476000062215122000000100500030A0201A061391DF4769741"
    Private Const Part2 As String = "07911326040000F0440C916956103254760000622151220000000F0500030A0202E061391D44BFBF01"
    Private Const Pipe As String = "07911326040000F0040C91695610325476000862215122000000060061007C0062"

    ''' <summary>
    ''' Runs before each test. The service starts only once per run, and the message tables are
    ''' emptied. Billing rows and Classes stay as earlier tests left them unless a test clears them
    ''' itself.
    ''' </summary>
    Public Sub New()
        StartService()
        Local("delete from Inbox") : Local("delete from OutBox") : Local("delete from Sent")
    End Sub

    Private Function OutBoxTexts() As String()
        Return Local("select Msg from OutBox order by ID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray
    End Function

    Private Sub Inbox(ByVal id As Integer, ByVal mobileNo As String, ByVal msg As String)
        ' The ID is the inbox row that a reply names in InboxID, and the date is fixed text.
        Local("insert into Inbox (ID, MobileNo, Msg, MsgDate) values (@p0, @p1, @p2, '15/12/2026 10:00:00')", id, mobileNo, msg)
    End Sub

    <Fact>
    Public Sub StartupOpensTheModemAndRecordsPortState()
        Dim s = Local("select PortConnect, PortSupport from Settings").Rows(0)
        ' True saved as an integer is -1 in VB, and SQLite gives integers back as Long.
        Assert.Equal(-1L, CLng(s(0)))
        Assert.Equal(-1L, CLng(s(1)))
    End Sub

    <Fact>
    Public Sub ReceivedSmsBecomeInboxRows()
        ' The parts of a long message arrive out of order; a text may hold "|".
        Receive(Hello, Arabic, Part2, Part1, Pipe)
        ' Part2 is spooled before Part1, yet one row holds both texts in part order, so five PDUs
        ' give four rows.
        Tick("tmrReadSMS_Tick")
        Dim rows = Local("select MobileNo, Msg from Inbox order by ID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1)).ToArray
        Assert.Equal({Mobile & ":Hello world", Mobile & ":س سؤال", Mobile & ":Part onepart two", Mobile & ":a|b"}, rows)
        ' The time is the one the message carries, on a 24-hour clock.
        Assert.Equal("15/12/2026 22:00:00", Local("select MsgDate from Inbox order by ID").Rows(0)(0))
        Assert.Equal(0, Local("select * from HexSms").Rows.Count)
        ' A second tick must not read the spool again, so the count stays at four rows.
        Tick("tmrReadSMS_Tick")
        Assert.Equal(4, Local("select * from Inbox").Rows.Count)
    End Sub

    <Fact>
    Public Sub DecoderReadsTypeHeaderSenderAndText()
        Assert.Equal(SMSBase.SMSType.SMS_RECEIVED, SMSBase.GetSMSType(Hello))
        Assert.Equal(SMSBase.SMSType.EMS_RECEIVED, SMSBase.GetSMSType(Part2))
        Assert.Equal(SMSBase.SMSType.UNKNOWN, SMSBase.GetSMSType("0006"))
        Dim part As New EMS_RECEIVED(Part2)
        Assert.Equal("0A0202", part.ie(0).data)
        Assert.Equal(Mobile, part.SrcAddressValue)
        Assert.Equal(New Date(2026, 12, 15, 22, 0, 0), part.TP_SCTS)
        ' Building the EMS_RECEIVED is expected to leave the message type and decoded text in
        ' modSMS's shared state, which these asserts read.
        Assert.Equal(64, SrvcTickets.modSMS.msgType)
        Assert.Equal("part two", SrvcTickets.modSMS.getSmsEn())
        Dim uc As New SMS_RECEIVED(Arabic)
        ' Data coding scheme 8 is the UCS2 alphabet, so the text goes through DecodeUnicode.
        Assert.Equal(8, uc.TP_DCS)
        Assert.Equal("س سؤال", uc.DecodeUnicode(uc.TP_UD))
        ' An alphanumeric sender ("Info") is 7-bit packed in the address.
        Dim named As New SMS_RECEIVED("0004" & "07D049B7F90D" & "0000622151220000000BC8329BFD06DDDF723619")
        Assert.Equal("Info", named.SrcAddressValue)
    End Sub

    <Fact>
    Public Sub PasswordsSavedWithTheClientKeyAreReadBack()
        Dim sec As New SrvcTickets.clsPublic.Security
        Assert.Equal("سر123", sec.DecryptPassword(sec.EncryptPassword("سر123")))
        ' A value encrypted with EncryptPasswordMD5 and the client's key decrypts with the
        ' service's Security, so both programs read the same stored passwords.
        Assert.Equal("tickets", sec.DecryptPassword(SrvcTickets.clsEncryptDecrypt.EncryptPasswordMD5("tickets", "P@SSW@RD@09")))
        ' Text that was never encrypted decrypts to an empty string rather than raising an error.
        Assert.Equal("", sec.DecryptPassword("not encrypted"))
    End Sub

    <Fact>
    Public Sub ExecuteNonQueryChangesOnlyTheKeyedRows()
        Dim db = SrvcTickets.modMain.GD.DB
        ' GetMax gives the next free ID: 1 on the empty table, and 3 after IDs 1 and 2.
        Assert.Equal(1, CInt(db.GetMax("OutBox", "ID")))
        ' The arguments are the action and the table, then the field names and the values, each
        ' joined by "|"; Update and Delete also take the key field.
        db.ExecuteNonQuery("Add", "OutBox", "ID|MobileNo|Msg", "1|111|a")
        db.ExecuteNonQuery("Add", "OutBox", "ID|MobileNo|Msg", "2|222|b")
        Assert.Equal(3, CInt(db.GetMax("OutBox", "ID")))
        db.ExecuteNonQuery("Update", "OutBox", "Result|ID", "refused|2", "ID")
        ' Only row 2, whose key is in the value list, took the Result. Row 1's stays null, shown
        ' as '' through ifnull.
        Assert.Equal({"", "refused"}, Local("select ifnull(Result,'') from OutBox order by ID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
        db.ExecuteNonQuery("Delete", "OutBox", "ID", "1", "ID")
        Assert.Equal("222", Local("select MobileNo from OutBox").Rows(0)(0))
        Assert.Equal(1, Local("select * from OutBox").Rows.Count)
    End Sub

    <Fact>
    Public Sub PrefixFromAKnownClientOpensATicket()
        Local("delete from Classes") : Local("delete from SMSStart")
        Local("insert into Classes values (2, 'Support')") : Local("insert into SMSStart values (2, 'دعم')")
        Billing("delete from tbltickets")
        Inbox(9, Mobile, "دعم server down")
        Tick("tmrOpenTicket_Tick")
        Dim t = Billing("select tid, c, did, userid, message from tbltickets").Rows(0)
        ' The ticket goes to department 2 for client 1, the billing client with this number, and
        ' holds the whole text with its prefix.
        Assert.Equal({"2", "1", "دعم server down"}, {t("did").ToString, t("userid").ToString, t("message").ToString})
        Dim msg = Local("select Msg, InboxID from OutBox").Rows(0)
        Assert.Contains("/viewticket.php?tid=" & t("tid").ToString & "&c=" & t("c").ToString, CStr(msg(0)))
        ' The reply names inbox row 9, and that row's AutoSMS is True, stored as -1.
        Assert.Equal(9L, CLng(msg(1)))
        Assert.Equal(-1L, CLng(Local("select AutoSMS from Inbox").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub QuestionGetsKnowledgeBaseLinksOrNotRecognised()
        Inbox(1, Mobile, "س reset")
        Inbox(2, Mobile, "س weather")
        Tick("tmrOpenTicket_Tick")
        Dim texts = OutBoxTexts()
        ' The article has id 5 in category 3, and ResetBilling wrote it before the service
        ' started.
        Assert.Contains("127.0.0.1/knowledgebase.php?action=displayarticle&catid=3&id=5", texts(0))
        Assert.StartsWith("عفواً .. لم نتمكن من التعرف على سؤالك", texts(1))
        Assert.Equal(2, texts.Length)
    End Sub

    <Fact>
    Public Sub AffiliateFiguresAndUnknownNumber()
        Billing("delete from tblaffiliates") : Billing("delete from tblaffiliatesaccounts")
        ' Affiliate 7 belongs to client 1, with 12 in its third column and two accounts under it;
        ' the text expects 12 visitors and 2 clients.
        Billing("insert into tblaffiliates values (7, 1, 12, 50, 20)")
        Billing("insert into tblaffiliatesaccounts (affiliateid) values (7), (7)")
        Inbox(1, Mobile, "عمولات")
        Inbox(2, "966500000000", "دعم help")
        Tick("tmrOpenTicket_Tick")
        Dim texts = OutBoxTexts()
        Assert.Contains("عزيزي العميل Ahmad إن عدد الزوار الذين وصلوا عن طريقك 12 زائر وعدد من سجل منهم في موقعنا 2 عميل", texts(0))
        Assert.Contains("/aff.php?aff=7", texts(0))
        ' The second message's number has no billing client, so it gets the wrong-number reply.
        Assert.StartsWith("نأسف رقم الجوال غير صحيح", texts(1))
    End Sub

    <Fact>
    Public Sub ReplyOnAnsweredTicketIsNotifiedOnce()
        Billing("delete from tbltickets") : Billing("delete from tblticketreplies")
        Billing("insert into tbltickets (tid, userid, status) values ('123456', 1, 'Answerd')")
        Billing("insert into tblticketreplies (tid, userid) values ('123456', 1)")
        ' Client 1 has an answered ticket with one reply, and two ticks must still give a single
        ' notice.
        Tick("tmrOpenTicket_Tick")
        Tick("tmrOpenTicket_Tick")
        Dim texts = OutBoxTexts()
        Assert.Single(texts)
        Assert.Contains("تم الرد على تذكرة الدعم الفني رقم 123456", texts(0))
    End Sub

    <Fact>
    Public Sub PaymentNewInvoiceAndOverdueInvoiceNotices()
        Billing("delete from tblinvoices") : Billing("delete from tblaccounts")
        Local("update Settings set MaxPay=0, MaxIssued=0")
        ' A payment of 100 on invoice 44, issued today and due in ten days, gives a payment notice
        ' and then a new-invoice notice.
        Billing("insert into tblaccounts values (3, 1, 100, 44)")
        Billing("insert into tblinvoices values (44, 1, curdate(), curdate() + interval 10 day, 100, 'Unpaid', '')")
        Tick("tmrInvoice_Tick")
        Dim texts = OutBoxTexts()
        Assert.Equal(2, texts.Length)
        Assert.Contains("تم استلام مبلغ 100.00 لقاء فاتورة رقم 44", texts(0))
        Assert.Contains("نشعركم بصدور فاتورة رقم 44 بمبلغ 100.00", texts(1))
        Local("delete from OutBox")
        ' A payment and an overdue invoice of a client with no client row are skipped.
        Billing("insert into tblinvoices values (40, 99, curdate() - interval 40 day, curdate() - interval 10 day, 9, 'Unpaid', '')")
        ' Invoice 45 of client 1 was issued 40 days ago and is 10 days overdue. Payment 5 pays 70
        ' on it, and payment 4 belongs to client 99.
        Billing("insert into tblinvoices values (45, 1, curdate() - interval 40 day, curdate() - interval 10 day, 70, 'Unpaid', '')")
        Billing("insert into tblaccounts values (4, 99, 9, 40), (5, 1, 70, 45)")
        Tick("tmrInvoice_Tick")
        ' Even after two ticks, each notice of invoice 45 appears once, invoice 44's notices are
        ' not sent again, and client 99 gets nothing, which makes three texts.
        Tick("tmrInvoice_Tick")
        texts = OutBoxTexts()
        Assert.Equal(1, texts.Where(Function(t) t.Contains("تم استلام مبلغ 70.00 لقاء فاتورة رقم 45")).Count)
        Assert.Equal(1, texts.Where(Function(t) t.Contains("نشعركم بصدور فاتورة رقم 45")).Count)
        Assert.Equal(1, texts.Where(Function(t) t.Contains("نشعركم أن الفاتورة رقم 45 بمبلغ 70.00 لم يتم سدادها")).Count)
        Assert.Equal(3, texts.Length)
        ' The notes come back as bytes and are decoded as UTF-8; invoice 45 is left with " Send"
        ' in them.
        Assert.Equal(" Send", Text.Encoding.UTF8.GetString(CType(Billing("select notes from tblinvoices where id=45").Rows(0)(0), Byte())))
    End Sub

    Private Shared Function BillingConnections() As Integer
        ' MySQL's Threads_connected counts open connections including this query's own, so both
        ' readings carry it alike.
        Return CInt(Billing("show status like 'Threads_connected'").Rows(0)(1))
    End Function

    <Fact>
    Public Sub TicksGiveTheirBillingConnectionsBack()
        ' Both jobs run once before the first count, so only connections left by the later rounds
        ' change the count.
        Tick("tmrInvoice_Tick") : Tick("tmrOpenTicket_Tick")
        Dim before As Integer = BillingConnections()
        For i As Integer = 1 To 3
            Billing("insert into tblaccounts (userid, amountin, invoiceid) values (1, 5, 44)")
            Inbox(i, "966500000000", "دعم help")
            Tick("tmrInvoice_Tick") : Tick("tmrOpenTicket_Tick")
        Next
        Assert.Equal(3, OutBoxTexts().Where(Function(t) t.Contains("تم استلام مبلغ 5.00")).Count)
        ' Three payment notices show that the jobs ran, and the open-connection count is back
        ' where it was.
        Assert.Equal(before, BillingConnections())
    End Sub

    <Fact>
    Public Sub OutBoxIsSentThroughTheGatewayOrKeepsTheReason()
        ' Row 1 holds "|" and links inbox row 4; row 2 has no number.
        Local("insert into OutBox (ID, MobileNo, Sender, Msg, MsgDate, InboxID) values (1, @p0, 'evtelor', 'مرحبا | Ahmad', 'x', 4)", Mobile)
        Local("insert into OutBox (ID, MobileNo, Sender, Msg, MsgDate) values (2, '', 'evtelor', 'no number', 'x')")
        Dim before As Integer = GatewayLog().Length
        Tick("tmrReSendOutBox_Tick")
        Assert.Equal(Mobile & vbTab & "evtelor" & vbTab & "مرحبا | Ahmad", GatewayLog().Last)
        Assert.Equal(before + 1, GatewayLog().Length)
        Dim sent = Local("select MobileNo, Msg, InboxID from Sent").Rows(0)
        Assert.Equal({Mobile, "مرحبا | Ahmad", "4"}, {sent(0).ToString, sent(1).ToString, sent(2).ToString})
        Dim left = Local("select ID, Result from OutBox").Rows
        Assert.Equal(1, left.Count)
        ' Row 2 stays in OutBox with the reason in Result: data missing, either the message text
        ' or the numbers.
        Assert.Equal("هناك بيانات مفقودة،محتوى الرسالة أو الأرقام", left(0)(1))
    End Sub
End Class
