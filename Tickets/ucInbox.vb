''' <summary>
''' Shows inbox messages in a grid backed by the DataTable dt, filtered by an optional date range
''' and mobile number. getSql builds the shared WHERE clause, and three callers extend it: refDGData
''' for a full reload, the timer for an incremental fetch, and the report. AddCols must create dt
''' before any of these run, because the loaders, the checkbox handlers and deletion all work on
''' that table. Rows ticked in the checkbox column drive deletion, which removes each inbox record
''' along with OutBox and Sent rows linked through InboxID.
''' </summary>
Public Class ucInbox

    Dim dt As DataTable
    Dim dtCopy As DataTable
#Region "Grid"

    ''' <summary>
    ''' Creates dt and binds it to dg. Header texts and widths are set only after binding, because
    ''' the grid generates its columns from the DataSource.
    ''' </summary>
    Private Sub AddCols()

        dt = New DataTable
        Dim ColChk As DataColumn = New DataColumn
        ColChk.ColumnName = "ColChk"
        ' ColChk is the one writable column. Its False default means rows added by the loaders
        ' start unticked, so btnDelete's Select("ColChk=True") only finds rows the user ticked.
        ColChk.DataType = System.Type.GetType("System.Boolean")
        ColChk.ReadOnly = False
        ColChk.DefaultValue = False
        dt.Columns.Add(ColChk)

        Dim ColID As DataColumn = New DataColumn
        ColID.ColumnName = "ID"
        ColID.ReadOnly = True
        ' ID is typed Int32 so that the timer's Compute("max(ID)") compares numbers. As an untyped
        ' String column, "9" would outrank "12".
        ColID.DataType = System.Type.GetType("System.Int32")
        dt.Columns.Add(ColID)

        ' Columns added by name alone get the String type.
        dt.Columns.Add("MobileNo").ReadOnly = True
        dt.Columns.Add("Msg").ReadOnly = True
        dt.Columns.Add("MsgDate").ReadOnly = True
        dt.Columns.Add("AutoSMS").ReadOnly = True

        dg.DataSource = dt
        dg.Refresh()

        dg.Columns("ColChk").HeaderText = ""
        dg.Columns("ColChk").Width = 50
        dg.Columns("ID").HeaderText = "التسلسل"
        dg.Columns("MobileNo").HeaderText = "رقم الجوال"
        dg.Columns("Msg").HeaderText = "الرسالة"
        dg.Columns("Msg").Width = 300
        dg.Columns("MsgDate").HeaderText = "تاريخ الرسالة"
        dg.Columns("MsgDate").Width = 130
        dg.Columns("AutoSMS").HeaderText = "الرد التلقائي"
        dg.Columns("AutoSMS").Width = 70

    End Sub
#End Region

    ''' <summary>
    ''' Starting with "where 1=1" lets each optional filter be appended as " and ..." whether or not
    ''' an earlier filter was added. No ORDER BY is added here, because callers still append their
    ''' own conditions.
    ''' </summary>
    Private Function getSql() As String

        getSql = " Select * from Inbox where 1=1 "

        ' The date filter applies only while both pickers are enabled, which chkAll switches off.
        ' Both sides use fixed-width year-month-day digits, so a string BETWEEN follows date order
        ' and ignores the time of day.
        If cmbMsgDate1.Enabled And cmbMsgDate2.Enabled Then
            getSql = getSql & " and format(MsgDate,'yyyyMMdd') between '" & Format(cmbMsgDate1.Value, "yyyyMMdd") & "' and '" & Format(cmbMsgDate2.Value, "yyyyMMdd") & "'"
        End If

        ' The mobile filter is added only for numeric text, so an empty or non-numeric box leaves
        ' it off.
        If IsNumeric(txtMobile.Text) Then
            getSql = getSql & " and MobileNo='" & txtMobile.Text & "' "
        End If

    End Function

    ''' <summary>
    ''' Reloads every row matching the current filters, in ID order. EndEdit first commits a pending
    ''' checkbox edit before the rows are cleared. Any error is logged and shown to the user.
    ''' </summary>
    Friend Sub refDGData()
1:      Try

2:          dg.EndEdit()
            ' Clearing the rows instead of creating a new table keeps the grid binding and the
            ' column settings made in AddCols.
            dt.Rows.Clear()

3:          Dim Sql As String = getSql()

4:          Sql &= "  order by ID"

5:          Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(Sql, GD.Con)

6:          Dim oReader As OleDb.OleDbDataReader = cmd.ExecuteReader()

7:
8:          While oReader.Read = True
9:              Dim row As DataRow = dt.NewRow()
10:             row.Item("ID") = oReader.Item("ID")
11:             row.Item("MobileNo") = oReader.Item("MobileNo")
12:             row.Item("Msg") = oReader.Item("Msg")
13:             row.Item("MsgDate") = oReader.Item("MsgDate")
14:             row.Item("AutoSMS") = oReader.Item("AutoSMS")
15:             dt.Rows.Add(row)
16:
            End While
17:         oReader.Close()
18:         oReader = Nothing

19:
        Catch Exp As Exception
20:         GD.Errors.ErrLogger(Exp.Message, Erl, Me.Name, "refDGData", Nothing)
21:         ErrorMsgBox(Exp.Message, GD.Title, False)

22:
        End Try
    End Sub

    ''' <summary>
    ''' AddCols must run before refDGData, which writes into dt. The first load runs before the
    ''' pickers are set to today, so when they are enabled it filters with their values at that
    ''' moment.
    ''' </summary>
    Private Sub ucInbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddCols()
        refDGData()
        cmbMsgDate1.Value = FormatDateTime(Now, vbShortDate)
        cmbMsgDate2.Value = FormatDateTime(Now, vbShortDate)
    End Sub

    ''' <summary>
    ''' Checking chkAll disables both pickers, so getSql drops the date filter. Clearing txtMobile
    ''' drops the mobile filter, and the grid then reloads.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged

        If chkAll.Checked Then
            cmbMsgDate1.Enabled = False
            cmbMsgDate2.Enabled = False
        Else
            cmbMsgDate1.Enabled = True
            cmbMsgDate2.Enabled = True
        End If
        txtMobile.Text = ""
        refDGData()
    End Sub

    ''' <summary>
    ''' After confirmation, each ticked row's ID is used to delete the Inbox row and the OutBox and
    ''' Sent rows keyed on that ID, then the grid reloads. Nothing is deleted when the grid is empty
    ''' or the user answers No.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
1:      Try

2:          If dg.RowCount = 0 Then Exit Sub

3:          If MessageBox.Show("هل أنت متأكد من حذف الرسائل، حيث سيتم حذف الرسائل المرتبطة في المنتظرة والصادرة ...؟؟؟", GD.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

4:          Dim Rows() As DataRow = dt.Select("ColChk=True")

5:          For i As Integer = 0 To Rows.Length - 1
6:              GD.DB.ExecuteNonQuery("Delete", "Inbox", "ID", Rows(i).Item("ID"), "ID")
7:              GD.DB.ExecuteNonQuery("Delete", "OutBox", "InboxID", Rows(i).Item("ID"), "InboxID")
8:              GD.DB.ExecuteNonQuery("Delete", "Sent", "InboxID", Rows(i).Item("ID"), "InboxID")
9:
            Next i

10:         refDGData()

11:
        Catch Exp As Exception
12:         GD.Errors.ErrLogger(Exp.Message, Erl, Me.Name, "btnDelete_Click", Nothing)
13:         ErrorMsgBox(Exp.Message, GD.Title, False)

14:
        End Try

    End Sub

    ''' <summary>
    ''' Column 0 is ColChk. EditedFormattedValue holds the toggled state while the cell is still in
    ''' edit mode, and copying it into the bound row right away lets dt.Select see the tick. Row
    ''' index -1, the header, is skipped.
    ''' </summary>
    Private Sub dg_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellClick
        ' Make sure we are indexing a valid row (the header row has an index of -1)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            Dim drv As DataRowView = dg.Rows(e.RowIndex).DataBoundItem
            drv.BeginEdit()
            drv.Item(0) = dg.Item(e.ColumnIndex, e.RowIndex).EditedFormattedValue
            drv.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the checkbox glyph raises both this event and CellClick. Both write the same value,
    ''' so the resulting state is unchanged.
    ''' </summary>
    Private Sub dg_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick
        ' Make sure we are indexing a valid row (the header row has an index of -1)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            Dim drv As DataRowView = dg.Rows(e.RowIndex).DataBoundItem
            drv.BeginEdit()
            drv.Item(0) = dg.Item(e.ColumnIndex, e.RowIndex).EditedFormattedValue
            drv.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Sets ColChk on every row currently in dt. Rows that the timer adds later still start
    ''' unticked.
    ''' </summary>
    Private Sub chkDG_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDG.CheckedChanged

        If chkDG.Checked Then
            For i As Integer = 0 To dt.Rows.Count - 1
                dt.Rows(i).Item("ColChk") = True
            Next i
        Else
            For i As Integer = 0 To dt.Rows.Count - 1
                dt.Rows(i).Item("ColChk") = False
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Appends rows newer than the largest ID already shown, using the same filters. For example,
    ''' with IDs 3, 7 and 12 shown, MaxID is 12 and the query gets " and ID&gt;12". An empty grid
    ''' uses 0. Exceptions are ignored, so rows added before a failure stay in the grid.
    ''' </summary>
    Private Sub tmrChkNew_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChkNew.Tick
1:      Try

2:          Dim oReader As OleDb.OleDbDataReader
            Dim MaxID As Integer
            Dim row As DataRow

            Dim Sql As String = ""

3:
4:          'Last ID
5:          If dt.Rows.Count > 0 Then
6:              MaxID = dt.Compute("max(ID)", Nothing)
7:
            Else
8:              MaxID = 0
9:
            End If

10:         Sql = getSql()

11:         Sql &= " and ID>" & MaxID.ToString

12:         Sql &= "  order by ID"

13:         Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(Sql, GD.Con)

14:         oReader = cmd.ExecuteReader()

15:
16:         While oReader.Read = True
17:             row = dt.NewRow()
18:             row.Item("ID") = oReader.Item("ID")
19:             row.Item("MobileNo") = oReader.Item("MobileNo")
20:             row.Item("Msg") = oReader.Item("Msg")
21:             row.Item("MsgDate") = oReader.Item("MsgDate")
22:             row.Item("AutoSMS") = oReader.Item("AutoSMS")
23:             dt.Rows.Add(row)
24:             Application.DoEvents()
25:
            End While
26:         oReader.Close()
27:         oReader = Nothing

28:
        Catch Exp As Exception
29:
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the Sent row linked to the current inbox row and shows its Msg in frmShowReply, or
    ''' a message when there is none. Any error, including having no current row, is ignored.
    ''' </summary>
    Private Sub mnuReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReply.Click

1:      Try

2:          Dim oReader As OleDb.OleDbDataReader
            ' Cells(1) is the ID column, because AddCols adds ColChk first at index 0.
            Dim Sql As String = "Select * from Sent where InboxID=" & dg.CurrentRow.Cells(1).Value.ToString

3:          oReader = GD.DB.ExecuteSQL(Sql, True)

4:          If oReader.HasRows = True Then
5:              Dim frm As New frmShowReply
6:              frm.txtReply.Text = oReader.Item("Msg")
7:              frm.ShowDialog()
8:
            Else
9:              MsgBox("لا يوجد لها رد ...!!!", vbInformation + MsgBoxStyle.MsgBoxRight + vbMsgBoxRtlReading, GD.Title)
10:
            End If

11:
        Catch exp As Exception
12:
        End Try
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' The context-menu delete reuses the button handler, confirmation included.
        btnDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Opens frmOpenMsg with Tag set to "Inbox" and the current row's mobile number and text.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click

1:      Try

2:          Dim frm As New frmOpenMsg

3:          frm.Tag = "Inbox"

4:          frm.txtMobile.Text = dg.CurrentRow.Cells("MobileNo").Value

5:          frm.txtMsg.Text = dg.CurrentRow.Cells("Msg").Value
6:          frm.ShowDialog()
7:
        Catch Exp As Exception
8:
        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        refDGData()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' getSql reads the filter controls at call time, so a search just reloads.
        refDGData()
    End Sub

#Region "Report"

    ''' <summary>
    ''' Runs the same filtered query into a DataSet table and hands it to the report. The name
    ''' "dsRptInbox_DT" must match the dataset name the rdlc file expects.
    ''' </summary>
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click

        Dim frm As New frmReport

        With frm.rptViewer.LocalReport
            ' The report definition is loaded from the application's startup folder.
            .ReportPath = Application.StartupPath & "\rptInbox.rdlc"
            .DataSources.Clear()
        End With

        Dim Sql As String = getSql()

        Sql &= "  order by ID"

        Using adp As New OleDb.OleDbDataAdapter(Sql, GD.Con)
            Using ds As New DataSet
                adp.Fill(ds, "Inbox")
                Dim rptds As New Microsoft.Reporting.WinForms.ReportDataSource("dsRptInbox_DT", ds.Tables("Inbox"))
                frm.rptViewer.LocalReport.DataSources.Add(rptds)
            End Using
        End Using


        frm.rptViewer.RefreshReport()
        frm.Text = "تقرير الرسائل الواردة"
        frm.ShowDialog()

    End Sub
#End Region

    Private Sub cmbMsgDate1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMsgDate1.ValueChanged
        ' Any later value is reset to today's date. A time later today also counts as later than
        ' Now.Date, so it resets to midnight on the same day. Setting Value raises this event
        ' again, and the second pass finds nothing to change.
        If cmbMsgDate1.Value > Now.Date Then
            cmbMsgDate1.Value = Now.Date
            Exit Sub
        End If
    End Sub

    Private Sub cmbMsgDate2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMsgDate2.ValueChanged
        ' Applies the same clamp to the end date of the range.
        If cmbMsgDate2.Value > Now.Date Then
            cmbMsgDate2.Value = Now.Date
            Exit Sub
        End If
    End Sub

    Private Sub dg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseDown
        ' Context-menu items are enabled only when the grid has rows, so the handlers that read
        ' CurrentRow are not offered on an empty grid.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If dg.RowCount = 0 Then
                mnuDelete.Enabled = False
                mnuOpen.Enabled = False
                mnuReply.Enabled = False
            Else
                mnuDelete.Enabled = True
                mnuOpen.Enabled = True
                mnuReply.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the current row's mobile number through Tag to the default frmReply instance and
    ''' shows it modally. Nothing happens when the grid is empty.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

1:      Try

2:          If dg.RowCount = 0 Then Exit Sub
3:          frmReply.Tag = dg.CurrentRow.Cells("MobileNo").Value
4:          frmReply.ShowDialog()
5:
        Catch Exp As Exception
6:          GD.Errors.ErrLogger(Exp.Message, Erl, Me.Name, "btnMsgReply_Click", Nothing)
7:          ErrorMsgBox(Exp.Message, GD.Title, False)

8:
        End Try

    End Sub

End Class
