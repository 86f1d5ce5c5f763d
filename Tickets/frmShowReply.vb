''' <summary>
''' Handles only the close button's click, which shuts this form.
''' </summary>
Public Class frmShowReply

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
