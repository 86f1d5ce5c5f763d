' User control that lists rows of the OutBox table in a grid with a tick column, filtered by an
' optional date range and mobile number. Load builds the table and grid columns, then fills it
' through refDGData. A timer appends only rows whose ID is above the highest ID already shown. The
' search, refresh and filter events reload the grid. Ticked rows are deleted one by one and the
' grid is then reloaded, and all of these paths share the one DataTable bound to the grid.
Imports System.Data
Imports System.Data.OleDb

Public Class ucOutBox

#Region " Variables "


#End Region

#Region "Functions"

    ''' <summary>
    ''' Creates a new table and binds it, so it must run before refDGData or the tick handler touch
    ''' dt. ColChk is added first, which makes it grid column 0, the index the cell-click handlers
    ''' test.
    ''' </summary>
    Private Sub AddCols()
        Dim col As DataColumn
        Dt = New DataTable

        ' Add CheckBox Column
        col = New DataColumn
        col.ColumnName = "ColChk"
        col.DataType = Type.GetType("System.Boolean")
        col.ReadOnly = False
        ' A default of False means every reload starts with no rows ticked.
        col.DefaultValue = False
        Dt.Columns.Add(col)

        col = New DataColumn
        col.ColumnName = "ID"
        col.ReadOnly = True
        col.DataType = Type.GetType("System.Int32")
        Dt.Columns.Add(col)

        Dt.Columns.Add("MobileNo").ReadOnly = True
        Dt.Columns.Add("Msg").ReadOnly = True
        Dt.Columns.Add("MsgDate").ReadOnly = True
        Dt.Columns.Add("Result").ReadOnly = True

        ' Bind table to DataGridView
        dg.DataSource = Dt
        dg.Refresh()

        dg.Columns("ColChk").HeaderText = ""
        dg.Columns("ColChk").Width = 50
        dg.Columns("ID").HeaderText = "التسلسل"
        dg.Columns("MobileNo").HeaderText = "رقم الجوال"
        dg.Columns("Msg").HeaderText = "الرسالة"
        dg.Columns("Msg").Width = 300
        dg.Columns("MsgDate").HeaderText = "تاريخ الرسالة"
        dg.Columns("MsgDate").Width = 130
        dg.Columns("Result").HeaderText = "النتيجة"
    End Sub

    ''' <summary>
    ''' The "1=1" lets each optional filter start with " and". The timer handler also appends its
    ''' own " and ID&gt;" condition here, so this must stay a where clause with no order by.
    ''' </summary>
    Private Function getSql() As String
        Dim sql As String
        sql = " Select * from OutBox where 1=1 "
        ' Both pickers are enabled only while chkAll is unchecked, so ticking chkAll drops the
        ' date filter.
        If cmbMsgDate1.Enabled And cmbMsgDate2.Enabled Then
            ' Both sides are formatted as yyyy/MM/dd text so that string order matches date order,
            ' for example '2023/01/05' sorts before '2023/11/02', and the time of day is ignored.
            sql += " and format(MsgDate,'yyyy/MM/dd') between '" & Format(cmbMsgDate1.Value, "yyyy/MM/dd") & "' and '" & Format(cmbMsgDate2.Value, "yyyy/MM/dd") & "'"
        End If
        If IsNumeric(txtMobile.Text) Then
            ' OleDb binds "?" by position, so each caller adds the parameter under the same
            ' IsNumeric test to keep the placeholder and its value in step.
            sql += " and MobileNo=? "
        End If
        Return sql
    End Function

    ''' <summary>
    ''' Full reload: empties dt and refills it with every row that matches the current filters, in
    ''' ID order.
    ''' </summary>
    Friend Sub refDGData()
1:      Try
2:          dg.EndEdit()
            ' EndEdit runs first so a pending tick edit is committed before its rows are cleared.
            Dt.Rows.Clear()
3:          Dim sql As String = getSql()
4:          sql += "  order by ID"
5:          Dim cmd As OleDbCommand = New OleDbCommand(sql, GD.Con)
            If IsNumeric(txtMobile.Text) Then cmd.Parameters.AddWithValue("@MobileNo", txtMobile.Text)
6:          Dim dtr As OleDbDataReader = cmd.ExecuteReader
7:          Dim r As DataRow
8:          While dtr.Read
9:              r = Dt.NewRow
10:             r("ID") = dtr("ID")
11:             r("MobileNo") = dtr("MobileNo")
12:             r("Msg") = dtr("Msg")
13:             r("MsgDate") = dtr("MsgDate")
14:             r("Result") = dtr("Result")
15:             Dt.Rows.Add(r)
16:         End While
17:         dtr.Close()
18:         dtr = Nothing
19:     Catch ex As Exception
20:         GD.Errors.ErrLogger(ex.Message, Erl, Name, "refDGData", Nothing)
21:         ErrorMsgBox(ex.Message, GD.Title, False)
22:     End Try
    End Sub

#End Region

#Region " Events "


    ''' <summary>
    ''' Incremental poll: only rows newer than those shown are added. With IDs 3 and 7 loaded, MaxID
    ''' is 7 and the query asks for ID&gt;7. With an empty table, MaxID is 0, so every matching row
    ''' is loaded. Any exception ends the tick with no log or message, and the next tick queries
    ''' from the current highest ID again.
    ''' </summary>
    Private Sub tmrChkNew_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChkNew.Tick
1:      Try
2:          Dim sql As String = ""
3:          Dim MaxID As Integer
4:          Dim r As DataRow
5:          If Dt.Rows.Count > 0 Then
6:              MaxID = Dt.Compute("max(ID)", Nothing)
7:          Else
8:              MaxID = 0
9:          End If
10:         sql = getSql()
11:         sql += " and ID>" & MaxID.ToString
12:         sql += "  order by ID"
13:         Dim cmd As OleDbCommand = New OleDbCommand(sql, GD.Con)
            If IsNumeric(txtMobile.Text) Then cmd.Parameters.AddWithValue("@MobileNo", txtMobile.Text)
14:         Dim dtr As OleDbDataReader = cmd.ExecuteReader
15:
16:         While dtr.Read
17:             r = Dt.NewRow
18:             r("ID") = dtr("ID")
19:             r("MobileNo") = dtr("MobileNo")
20:             r("Msg") = dtr("Msg")
21:             r("MsgDate") = dtr("MsgDate")
22:             r("Result") = dtr("Result")
23:             Dt.Rows.Add(r)
24:             System.Windows.Forms.Application.DoEvents()
25:         End While
26:         dtr.Close()
27:         dtr = Nothing
28:     Catch ex As Exception
29:     End Try
    End Sub


#End Region


    ''' <summary>
    ''' AddCols has to come before refDGData, because refDGData clears and fills the table that
    ''' AddCols creates.
    ''' </summary>
    Private Sub ucOutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddCols()
        refDGData()
        cmbMsgDate1.Value = FormatDateTime(Now, DateFormat.ShortDate)
        cmbMsgDate2.Value = FormatDateTime(Now, DateFormat.ShortDate)
    End Sub

    ''' <summary>
    ''' Clearing txtMobile also drops the mobile filter, so the reload shows either all messages or
    ''' only the chosen date range.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
            cmbMsgDate1.Enabled = False : cmbMsgDate2.Enabled = False
        Else
            cmbMsgDate1.Enabled = True : cmbMsgDate2.Enabled = True
        End If
        txtMobile.Text = ""
        refDGData()
    End Sub

    ''' <summary>
    ''' Only rows whose ColChk is True in dt are deleted, by ID and one call per row, followed by a
    ''' full reload. Answering No, or having an empty grid, leaves everything unchanged.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
1:      Try
2:          If dg.RowCount = 0 Then Exit Sub
3:          If MessageBox.Show("هل أنت متأكد من حذف الرسائل...؟؟؟", GD.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, 0) = Windows.Forms.DialogResult.No Then Exit Sub
4:          Dim SelectedRows As DataRow() = Dt.Select("ColChk=True")
5:          For intCtr As Integer = 0 To SelectedRows.Length - 1
                'Where Clause : "ColChk=True" - select from Dt datatable where ColChk is True
6:              GD.DB.ExecuteNonQuery("Delete", "OutBox", "ID", SelectedRows(intCtr)("ID"), "ID")
7:          Next
8:          refDGData()
9:      Catch ex As Exception
10:         GD.Errors.ErrLogger(ex.Message, Erl, Name, "btnDelete_Click", Nothing)
11:         ErrorMsgBox(ex.Message, GD.Title, False)
12:     End Try
    End Sub

    ''' <summary>
    ''' The grid holds a tick edit in the cell until it is committed. Copying EditedFormattedValue
    ''' into the bound row straight away lets Select("ColChk=True") and the delete see the tick
    ''' without the user leaving the cell.
    ''' </summary>
    Private Sub dg_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellClick
        ' Ignore clicks that are not in our check box column. 
        'and clicked rowindex is >-1 i.e., it is a celll in row on datagridview 
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            Dim dRowView As DataRowView = dg.Rows(e.RowIndex).DataBoundItem
            dRowView.BeginEdit()
            dRowView(0) = dg(e.ColumnIndex, e.RowIndex).EditedFormattedValue
            dRowView.EndEdit()
        End If
    End Sub


    ''' <summary>
    ''' Same push as CellClick, repeated for clicks that land on the check box itself.
    ''' </summary>
    Private Sub dg_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            Dim dRowView As DataRowView = dg.Rows(e.RowIndex).DataBoundItem
            dRowView.BeginEdit()
            dRowView(0) = dg(e.ColumnIndex, e.RowIndex).EditedFormattedValue
            dRowView.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Ticks or clears every row of dt at once, and the bound grid shows the change.
    ''' </summary>
    Private Sub chkDG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDG.CheckedChanged
        If chkDG.Checked = True Then
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("ColChk") = True
            Next
        Else
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i).Item("ColChk") = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reuses the button handler, so it has the same confirmation and reload.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        btnDelete_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the current row's number and text in frmOpenMsg with Tag "OutBox". Any failure, such
    ''' as having no current row, is silently ignored.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
1:      Try
2:          Dim f As New frmOpenMsg
3:          f.Tag = "OutBox"
4:          f.txtMobile.Text = dg.CurrentRow.Cells("MobileNo").Value
5:          f.txtMsg.Text = dg.CurrentRow.Cells("Msg").Value
6:          f.ShowDialog()
7:      Catch
8:      End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        refDGData()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        refDGData()
    End Sub

    ''' <summary>
    ''' Clamps to today. A value later in the day than midnight today also counts as greater and is
    ''' reset to midnight. The reassignment raises this event again, and it then passes.
    ''' </summary>
    Private Sub cmbMsgDate1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMsgDate1.ValueChanged
        If cmbMsgDate1.Value > Now.Date Then
            cmbMsgDate1.Value = Now.Date
            Exit Sub
        End If
    End Sub
    Private Sub cmbMsgDate2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMsgDate2.ValueChanged
        If cmbMsgDate2.Value > Now.Date Then
            cmbMsgDate2.Value = Now.Date
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On a right-click, the menu's Delete and Open items are enabled only when the grid has rows.
    ''' </summary>
    Private Sub dg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If dg.RowCount = 0 Then
                mnuDelete.Enabled = False : mnuOpen.Enabled = False
            Else
                mnuDelete.Enabled = True : mnuOpen.Enabled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Names in VB are case-insensitive, so this is the same dt that every method uses. AddCols
    ''' creates it, and it stays bound to dg.
    ''' </summary>
    Dim dt As DataTable


End Class
