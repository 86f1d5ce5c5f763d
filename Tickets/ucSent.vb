''' <summary>
''' Shows rows of the Sent table in a grid that is bound to an in-memory DataTable with an extra
''' checkbox column, filtered by an optional date range and mobile number. AddCols must run first,
''' since it creates the table and the grid columns that every other method uses. getSql builds the
''' shared filter. refDGData reloads the grid from it, the timer appends only newer rows, and the
''' report runs it again separately. Checkbox clicks are copied into the table right away, so delete
''' can select the ticked rows by ID and then reload.
''' </summary>
Public Class ucSent
    ''' <summary>
    ''' Holds the displayed rows. It is created only in AddCols, so any use before Load raises an
    ''' exception.
    ''' </summary>
    Dim dt As DataTable

    ''' <summary>
    ''' ColChk is the only writable column and defaults to False, so loaded rows start unticked and
    ''' grid edits can only change the tick.
    ''' </summary>
    Private Sub AddCols()
        dt = New DataTable

        Dim ColChk As New DataColumn
        ColChk.ColumnName = "ColChk"
        ColChk.DataType = Type.GetType("System.Boolean")
        ColChk.ReadOnly = False
        ColChk.DefaultValue = False
        dt.Columns.Add(ColChk)

        Dim ColID As New DataColumn
        ColID.ColumnName = "ID"
        ColID.ReadOnly = True
        ColID.DataType = Type.GetType("System.Int32")
        dt.Columns.Add(ColID)

        ' Columns added by name alone are String columns.
        dt.Columns.Add("MobileNo").ReadOnly = True
        dt.Columns.Add("Msg").ReadOnly = True
        dt.Columns.Add("MsgDate").ReadOnly = True

        ' Binding makes the grid generate one column per table column, so the header and width
        ' settings below must come after it.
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
    End Sub

    ''' <summary>
    ''' Returns the query without ORDER BY so callers can add more conditions, such as the timer's
    ''' ID bound. The "1=1" lets each optional filter start with " and".
    ''' </summary>
    Private Function getSql()
        Dim sSql As String

        sSql = " Select * from Sent where 1=1"

        ' The pickers are enabled only while chkAll is unchecked, so checking it drops the date
        ' condition.
        If cmbMsgDate1.Enabled = True And cmbMsgDate2.Enabled = True Then
            ' yyyyMMdd strings sort in the same order as dates and drop the time of day. A message
            ' sent at 23:59 on the end day gives the same eight digits as the upper bound, so it
            ' is included.
            sSql &= " and format(MsgDate,'yyyyMMdd') between '" & Format(cmbMsgDate1.Value, "yyyyMMdd") & "' and '" & Format(cmbMsgDate2.Value, "yyyyMMdd") & "'"
        End If
        ' Text that is not numeric, including empty text, skips the mobile filter.
        If IsNumeric(Me.txtMobile.Text) Then
            sSql &= " and MobileNo='" & Replace(Me.txtMobile.Text, "'", "''") & "' "
        End If
        Return sSql
    End Function
    ''' <summary>
    ''' Full reload. Committing the pending grid edit before clearing keeps an open checkbox cell
    ''' from writing into a removed row. Failures are logged with Erl, the label of the step that
    ''' failed, and shown to the user.
    ''' </summary>
    Friend Sub refDGData()
        Dim Cmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim row As DataRow
1:
        Try
2:
            dg.EndEdit()
            dt.Rows.Clear()

3:
            Dim sSql As String = getSql()
4:
            sSql &= "  order by ID"

5:
            Cmd = New OleDb.OleDbCommand(sSql, GD.Con)
6:
            myReader = Cmd.ExecuteReader
7:
8:
            Do While myReader.Read
9:
                row = dt.NewRow
10:
                ' ColChk is left at its default, so a reload clears every tick.
                row("ID") = myReader("ID")
11:
                row("MobileNo") = myReader("MobileNo")
12:
                row("Msg") = myReader("Msg")
13:
                row("MsgDate") = myReader("MsgDate")
14:
                dt.Rows.Add(row)
15:
            Loop
16:
            myReader.Close()
17:
            myReader = Nothing
18:
        Catch ex As Exception
19:
            GD.Errors.ErrLogger(ex.Message, Erl, Me.Name, "refDGData", Nothing)
20:
            ErrorMsgBox(ex.Message, GD.Title, False)
21:
        End Try
    End Sub

    ''' <summary>
    ''' Incremental load: only rows with an ID above the highest one already in the table are
    ''' fetched, using the same filters. If the table holds IDs 5 to 12, the query adds "and
    ''' ID&gt;12". An empty table uses 0, which fetches all matching rows. Any exception ends the
    ''' tick with no message.
    ''' </summary>
    Private Sub tmrChkNew_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrChkNew.Tick
        Dim Cmd As OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim Max_id As Integer
        Dim row As DataRow

1:
        Try
2:
            Dim sSql As String = ""
3:

4:

5:

            If dt.Rows.Count > 0 Then
6:
                ' Compute returns an Object, which is converted to Integer here.
                Max_id = dt.Compute("max(ID)", Nothing)
7:
            Else
8:
                Max_id = 0
9:
            End If
10:

            sSql = getSql()

11:

            sSql &= " and ID>" & Max_id.ToString

12:
            sSql &= "  order by ID"

13:
            Cmd = New OleDb.OleDbCommand(sSql, GD.Con)
14:
            myReader = Cmd.ExecuteReader
15:
16:
            Do While myReader.Read
17:
                row = dt.NewRow
18:
                row("ID") = myReader("ID")
19:
                row("MobileNo") = myReader("MobileNo")
20:
                row("Msg") = myReader("Msg")
21:
                row("MsgDate") = myReader("MsgDate")
22:
                dt.Rows.Add(row)
23:
                ' Lets the UI process messages while each new row is appended.
                Application.DoEvents()
24:
            Loop
25:
            myReader.Close()
26:
            myReader = Nothing

27:
        Catch ex As Exception
28:
        End Try
    End Sub


    ''' <summary>
    ''' AddCols must come before refDGData, because refDGData clears and fills dt.
    ''' </summary>
    Private Sub ucSent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddCols()
        refDGData()
        cmbMsgDate1.Value = FormatDateTime(Now, DateFormat.ShortDate)
        cmbMsgDate2.Value = FormatDateTime(Now, DateFormat.ShortDate)
    End Sub
    ''' <summary>
    ''' Clears the mobile filter as well, so the reload is filtered only by the dates, or not at
    ''' all.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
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
    ''' Runs one delete per ticked row, then reloads. If nothing is ticked, confirming deletes
    ''' nothing but still reloads.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim Rows() As DataRow
        Dim i As Integer
1:
        Try
2:
            ' RowCount counts grid rows, so an empty grid exits before the confirmation prompt.
            If dg.RowCount = 0 Then Exit Sub
3:
            If MessageBox.Show("هل أنت متأكد من حذف الرسائل...؟؟؟", GD.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
4:
            Rows = dt.Select("ColChk=True")
5:
            For i = 0 To Rows.Length - 1
6:
                GD.DB.ExecuteNonQuery("Delete", "Sent", "ID", Rows(i).Item("ID"), "ID")
7:
            Next
8:
            refDGData()
9:
        Catch ex As Exception
10:
            GD.Errors.ErrLogger(ex.Message, Erl, Me.Name, "btnDelete_Click", Nothing)
11:
            ErrorMsgBox(ex.Message, GD.Title, False)
12:
        End Try

    End Sub

    ''' <summary>
    ''' Column 0 is ColChk because it was added first. EditedFormattedValue already holds the new
    ''' tick state, and writing it to the bound row makes dt.Select in btnDelete_Click see the tick
    ''' without waiting for the grid to commit. RowIndex -1 is the header row.
    ''' </summary>
    Private Sub dg_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = 0 Then
                Dim dv As DataRowView = dg.Rows(e.RowIndex).DataBoundItem
                dv.BeginEdit()
                dv(0) = dg(e.ColumnIndex, e.RowIndex).EditedFormattedValue
                dv.EndEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as dg_CellClick. A click on the checkbox itself raises both events, and both write the
    ''' same value.
    ''' </summary>
    Private Sub dg_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = 0 Then
                Dim dv As DataRowView = dg.Rows(e.RowIndex).DataBoundItem
                dv.BeginEdit()
                dv(0) = dg(e.ColumnIndex, e.RowIndex).EditedFormattedValue
                dv.EndEdit()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Changes dt directly, and the binding redraws every row's checkbox.
    ''' </summary>
    Private Sub chkDG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDG.CheckedChanged
        Dim i As Integer
        If chkDG.Checked = True Then
            For i = 0 To dt.Rows.Count - 1
                dt.Rows(i).Item("ColChk") = True
            Next
        Else
            For i = 0 To dt.Rows.Count - 1
                dt.Rows(i).Item("ColChk") = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Goes through the same confirmation and reload as the button.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        btnDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' When there is no current row, reading CurrentRow throws, the exception is swallowed and no
    ''' form opens.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim frm As frmOpenMsg
1:
        Try
2:
            frm = New frmOpenMsg
3:
            frm.Tag = "Sent"
4:
            frm.txtMobile.Text = dg.CurrentRow.Cells("MobileNo").Value
5:
            frm.txtMsg.Text = dg.CurrentRow.Cells("Msg").Value
6:
            frm.ShowDialog()
7:
        Catch ex As Exception
8:
        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        refDGData()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        refDGData()
    End Sub


    ''' <summary>
    ''' Runs the query again instead of reading dt, so the report reflects the database under the
    ''' current filters and ignores the ticks.
    ''' </summary>
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        Dim frm As New frmReport
        With frm.rptViewer.LocalReport
            .ReportPath = Application.StartupPath & "\rptSent.rdlc"
            .DataSources.Clear()
        End With

        Dim sSql As String
        sSql = getSql()
        sSql &= "  order by ID"
        Using Da As New OleDb.OleDbDataAdapter(sSql, GD.Con)
            Using ds As New DataSet
                Da.Fill(ds, "Sent")

                ' The name must match the dataset name defined in rptSent.rdlc, or the report
                ' finds no data.
                Dim rptDS As New Microsoft.Reporting.WinForms.ReportDataSource("dsRptSent_DT", ds.Tables("Sent"))
                frm.rptViewer.LocalReport.DataSources.Add(rptDS)
            End Using
        End Using
        frm.rptViewer.RefreshReport()
        frm.Text = "تقرير الرسائل الصادرة"
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Setting Value raises this event again, but the second time the value equals today, so it
    ''' does not repeat.
    ''' </summary>
    Private Sub cmbMsgDate2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMsgDate2.ValueChanged
        If cmbMsgDate2.Value > Now.Date Then
            cmbMsgDate2.Value = Now.Date
            Exit Sub
        End If
    End Sub

    Private Sub cmbMsgDate1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMsgDate1.ValueChanged
        If cmbMsgDate1.Value > Now.Date Then
            cmbMsgDate1.Value = Now.Date
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' mnuOpen is enabled whenever rows exist, even if no row is current. mnuOpen_Click handles
    ''' that case by swallowing the exception.
    ''' </summary>
    Private Sub dg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If dg.RowCount = 0 Then
                mnuDelete.Enabled = False
                mnuOpen.Enabled = False
            Else
                mnuDelete.Enabled = True
                mnuOpen.Enabled = True
            End If
        End If
    End Sub

End Class
