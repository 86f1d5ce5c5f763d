''' <summary>
''' A user control that links each ticket department to a class name and a set of message-start
''' prefixes, stored in the Classes and SMSStart tables keyed on DeptNo. On load, departments fill
''' the combo and Classes rows fill the grid. The grid's Tag carries the mode between handlers:
''' btnNew sets "Add", and a grid click loads that department's prefixes and sets "Update". Prefix
''' edits change only the list box until Save writes the Classes row and replaces that department's
''' SMSStart rows with the list contents.
''' </summary>
Public Class ucClasses
    ''' <summary>
    ''' Searches every department's stored prefixes, not only the selected department's. Single
    ''' quotes are doubled so the text can sit inside the SQL literal. The reader is closed before
    ''' returning.
    ''' </summary>
    Private Function chkIfExist()
        Dim strSQL As String = "Select * from SMSStart where SMSStart='" & Replace(txtStartSMS.Text, "'", "''") & "'"
        Dim MyRd As OleDb.OleDbDataReader
        MyRd = GD.DB.ExecuteSQL(strSQL, True)
        Dim found As Boolean = MyRd.HasRows
        MyRd.Close()
        If found Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks run in order: empty text, a space anywhere, a prefix already saved in SMSStart, and
    ''' finally the one reserved value. Only input that passes every check is added to the list.
    ''' </summary>
    Private Sub btnAddStart_Click(sender As Object, e As EventArgs) Handles btnAddStart.Click

        If txtStartSMS.TextLength = 0 Then
            txtStartSMS.Select()
            Exit Sub
        End If
        If InStr(txtStartSMS.Text, " ") > 0 Then
            MessageBox.Show(("!!!...لا يجوز أن تحتوي بداية الرسالةأي فراغ"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtStartSMS.SelectAll()
            Exit Sub
        End If
        If chkIfExist() Then
            MessageBox.Show(("!!!...بداية الرسالة موجودة مسبقا"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtStartSMS.SelectAll()
            Exit Sub
        End If

        If txtStartSMS.Text.Trim = "س" Then
            MessageBox.Show(("!!!...بداية الرسالة محجوزة"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtStartSMS.SelectAll()
            Exit Sub
        End If

        lstStartSMS.Items.Add(txtStartSMS.Text)
        txtStartSMS.Text = ""
        txtStartSMS.Select()
    End Sub

    ''' <summary>
    ''' Removes only the selected list entry; the database keeps it until Save rewrites the
    ''' department's prefixes.
    ''' </summary>
    Private Sub btnDelStart_Click(sender As Object, e As EventArgs) Handles btnDelStart.Click
        If lstStartSMS.SelectedIndex = -1 Then
            Exit Sub
        End If
        lstStartSMS.Items.RemoveAt(lstStartSMS.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Clears the form and sets the grid's Tag to "Add", which Save reads to choose between insert
    ''' and update.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        If cmbDeptNo.Items.Count > 0 Then cmbDeptNo.SelectedIndex = 0
        txtClassName.Text = ""
        txtStartSMS.Text = ""
        lstStartSMS.Items.Clear()
        cmbDeptNo.Select()
        dg.Tag = "Add"
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Not IsNumeric(cmbDeptNo.SelectedValue) Then
            MessageBox.Show(("!!!...الرجاء ادخال رقم القسم"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbDeptNo.Focus()
            cmbDeptNo.SelectAll()
            Exit Sub
        End If
        If txtClassName.TextLength = 0 Then
            MessageBox.Show(("!!!...الرجاء ادخال اسم الفئة"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtClassName.Focus()
            txtClassName.SelectAll()
            Exit Sub
        End If
        If lstStartSMS.Items.Count = 0 Then
            MessageBox.Show(("!!!...الرجاء ادخال بداية الرسالة"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtStartSMS.Focus()
            txtStartSMS.SelectAll()
            Exit Sub
        End If
        ' Any Tag other than "Add" is treated as an update of the Classes row keyed on DeptNo.
        Select Case dg.Tag
            Case "Add"
                ' Each department may have only one class, so an add is refused when a Classes row
                ' already has this DeptNo.
                Dim strSQL As String = "Select * from Classes where DeptNo=" & cmbDeptNo.SelectedValue.ToString
                Dim MyRd As OleDb.OleDbDataReader
                MyRd = GD.DB.ExecuteSQL(strSQL, True)
                If MyRd.HasRows Then
                    MessageBox.Show(("!!!...القسم موجود مسبقا"), GD.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbDeptNo.Focus()
                    Exit Sub
                End If
                ' Field names and values are joined with "|" in matching order. Add calls pass an
                ' empty last argument, while Update and Delete calls pass the key field DeptNo.
                Call GD.DB.ExecuteNonQuery("Add", "Classes", "DeptNo|ClassName", cmbDeptNo.SelectedValue.ToString & "|" & txtClassName.Text, "")
            Case Else
                GD.DB.ExecuteNonQuery("Update", "Classes", "ClassName|DeptNo", txtClassName.Text & "|" & cmbDeptNo.SelectedValue.ToString, "DeptNo")
        End Select
        ' Deletes all of the department's stored prefixes and then re-inserts each list item, so
        ' the list becomes the full set. For example, stored A,C with list A,B ends as A,B.
        GD.DB.ExecuteNonQuery("Delete", "SMSStart", "DeptNo", cmbDeptNo.SelectedValue.ToString, "DeptNo")
        For i As Integer = 0 To lstStartSMS.Items.Count - 1
            Call GD.DB.ExecuteNonQuery("Add", "SMSStart", "DeptNo|SMSStart", cmbDeptNo.SelectedValue.ToString & "|" + lstStartSMS.Items(i), "")
        Next
        btnNew_Click(sender, e)
        refDGData()
    End Sub
    Private Sub refDGData()
        Dim strSQL As String = "Select * from Classes order by DeptNo"
        GD.DB.GetDGData(dg, strSQL)
        dg.Columns("DeptNo").HeaderText = "رقم القسم"
        dg.Columns("ClassName").HeaderText = "اسم الفئة"
    End Sub
    ''' <summary>
    ''' Builds comma-separated "id|id name" entries for FillCombo; rows 3 "X" and 5 "Y" give "3|3
    ''' X,5|5 Y". Any exception is swallowed, and the combo is left as it was.
    ''' </summary>
    Private Sub refCmbDeptNo()
        Try
            Dim SQL = "Select * from tblticketdepartments order by id"
            Dim strLocation As String = ""
            Dim dt = New DataTable
            dt = GD.DB.FillMySqlDT(SQL)
            For I As Integer = 0 To dt.Rows.Count - 1
                strLocation += (dt.Rows(I)("id").ToString + "|" + dt.Rows(I)("id").ToString + " " + convertBloB(dt.Rows(I)("name")))
                If I < dt.Rows.Count - 1 Then strLocation += ","
            Next
            clsPublic.General.FillCombo(strLocation, cmbDeptNo)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The combo is filled before btnNew runs so that btnNew can select its first entry.
    ''' </summary>
    Private Sub ucClasses_Load(sender As Object, e As EventArgs) Handles Me.Load
        refCmbDeptNo()
        refDGData()
        btnNew_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Sets the combo from the row's DeptNo, then reads prefixes using the combo's SelectedValue,
    ''' not the cell value. It switches the mode to "Update" for the next Save.
    ''' </summary>
    Private Sub dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellClick
        If dg.RowCount = 0 Then Exit Sub
        cmbDeptNo.SelectedValue = dg.CurrentRow.Cells("DeptNo").Value
        txtClassName.Text = dg.CurrentRow.Cells("ClassName").Value
        Dim myRD As OleDb.OleDbDataReader
        myRD = GD.DB.ExecuteReader("SMSStart", "DeptNo", cmbDeptNo.SelectedValue, False, GD.Con)
        lstStartSMS.Items.Clear()
        txtStartSMS.Text = ""
        While myRD.Read
            lstStartSMS.Items.Add(myRD("SMSStart"))
        End While
        dg.Tag = "Update"
        myRD.Close()
    End Sub

    Private Sub dg_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub

    ''' <summary>
    ''' After a Yes answer, removes the current row's Classes entry and all of its SMSStart
    ''' prefixes, then resets the form and reloads the grid.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If dg.RowCount = 0 Then Exit Sub
        If MessageBox.Show(("هل أنت متأكد من الحذف...؟؟؟"), GD.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Sub
        GD.DB.ExecuteNonQuery("Delete", "Classes", "DeptNo", dg.CurrentRow.Cells("DeptNo").Value, "DeptNo")
        GD.DB.ExecuteNonQuery("Delete", "SMSStart", "DeptNo", dg.CurrentRow.Cells("DeptNo").Value, "DeptNo")
        btnNew_Click(sender, e)
        refDGData()
    End Sub

    Private Sub grp1_Enter(sender As Object, e As EventArgs) Handles grp1.Enter

    End Sub

    Private Sub cmbDeptNo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDeptNo.SelectedIndexChanged

    End Sub

End Class
