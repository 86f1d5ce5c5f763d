''' <summary>
''' Shows one message at a time, as its MobileNo and Msg cells, from GD.UCInbox.dg, GD.UCOutBox.dg
''' or GD.UCSent.dg, chosen by Tag ("Inbox", "OutBox" or "Sent"). Tag must be set before the form
''' loads, since Load reads it to copy that grid's selected row index into currentRow. The Prev and
''' Next links then step currentRow and copy the new row's cells into the text boxes.
''' </summary>
Public Class frmOpenMsg

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Index of the row shown, in the grid chosen by Tag; stays 0 if Tag matches none of the three
    ''' names.
    ''' </summary>
    Dim currentRow As Integer
    Private Sub lnkPrev_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPrev.LinkClicked
        ' Row 0 is the lower bound for every Tag, so Prev does nothing there.
        If currentRow = 0 Then Exit Sub
        currentRow = currentRow - 1
        If Me.Tag = "Inbox" Then
            txtMobile.Text = GD.UCInbox.dg.Rows(currentRow).Cells("MobileNo").Value
            txtMsg.Text = GD.UCInbox.dg.Rows(currentRow).Cells("Msg").Value
        ElseIf Me.Tag = "OutBox" Then
            txtMobile.Text = GD.UCOutBox.dg.Rows(currentRow).Cells("MobileNo").Value
            txtMsg.Text = GD.UCOutBox.dg.Rows(currentRow).Cells("Msg").Value
        ElseIf Me.Tag = "Sent" Then
            txtMobile.Text = GD.UCSent.dg.Rows(currentRow).Cells("MobileNo").Value
            txtMsg.Text = GD.UCSent.dg.Rows(currentRow).Cells("Msg").Value
        End If
    End Sub

    Private Sub frmOpenMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the index is recorded here; the text boxes are filled only by Prev or Next.
        If Me.Tag = "Inbox" Then
            currentRow = GD.UCInbox.dg.CurrentRow.Index
        ElseIf Me.Tag = "OutBox" Then
            currentRow = GD.UCOutBox.dg.CurrentRow.Index
        ElseIf Me.Tag = "Sent" Then
            currentRow = GD.UCSent.dg.CurrentRow.Index
        End If
    End Sub

    Private Sub lnkNext_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNext.LinkClicked
        If Me.Tag = "Inbox" Then
            ' With 5 rows, RowCount - 1 is 4, so Next does nothing at row 4; from row 3 it moves
            ' to row 4 and shows its cells.
            If currentRow = GD.UCInbox.dg.RowCount - 1 Then Exit Sub
            currentRow = currentRow + 1
            txtMobile.Text = GD.UCInbox.dg.Rows(currentRow).Cells("MobileNo").Value
            txtMsg.Text = GD.UCInbox.dg.Rows(currentRow).Cells("Msg").Value
        ElseIf Me.Tag = "OutBox" Then
            If currentRow = GD.UCOutBox.dg.RowCount - 1 Then Exit Sub
            currentRow = currentRow + 1
            txtMobile.Text = GD.UCOutBox.dg.Rows(currentRow).Cells("MobileNo").Value
            txtMsg.Text = GD.UCOutBox.dg.Rows(currentRow).Cells("Msg").Value
        ElseIf Me.Tag = "Sent" Then
            If currentRow = GD.UCSent.dg.RowCount - 1 Then Exit Sub
            currentRow = currentRow + 1
            txtMobile.Text = GD.UCSent.dg.Rows(currentRow).Cells("MobileNo").Value
            txtMsg.Text = GD.UCSent.dg.Rows(currentRow).Cells("Msg").Value
        End If
    End Sub
End Class
