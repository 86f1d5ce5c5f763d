''' <summary>
''' First-run prompt: start the 30-day trial (DialogResult.No, which chkIsTrial turns into the trial)
''' or register the copy from the settings screen (DialogResult.Yes). opTrial30 is disabled once the
''' trial has ended.
''' </summary>
Public Class frmLicense

    Private Sub frmLicense_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Not opTrial30.Enabled Then opRegister.Checked = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If opTrial30.Enabled And opTrial30.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If
    End Sub

End Class
