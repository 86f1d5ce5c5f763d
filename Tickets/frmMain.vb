''' <summary>
''' The main window: one of the screens made in main at a time, chosen from the buttons. While the
''' copy is not registered, lblNotReg blinks on tmrReg (chkRegister stops both once a key is accepted)
''' and closeSupervisorSMS ends the supervisor and stops the service.
''' </summary>
Public Class frmMain

    Private Sub ShowScreen(ByVal uc As UserControl)
        pnlMain.Controls.Clear()
        uc.Dock = DockStyle.Fill
        pnlMain.Controls.Add(uc)
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblNotReg.Visible = Not GD.IsReg
        tmrReg.Enabled = Not GD.IsReg
        If Not GD.IsReg Then closeSupervisorSMS()
        ShowScreen(GD.UCInbox)
    End Sub

    Private Sub tmrReg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReg.Tick
        lblNotReg.Visible = Not lblNotReg.Visible
    End Sub

    Private Sub btnInbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInbox.Click
        ShowScreen(GD.UCInbox)
    End Sub

    Private Sub btnOutBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutBox.Click
        ShowScreen(GD.UCOutBox)
    End Sub

    Private Sub btnSent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSent.Click
        ShowScreen(GD.UCSent)
    End Sub

    Private Sub btnClasses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClasses.Click
        ShowScreen(GD.UCClasses)
    End Sub

    Private Sub btnProcedures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcedures.Click
        ShowScreen(GD.UCProcedures)
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ShowScreen(GD.UCSettings)
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ShowScreen(GD.UCAbout)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
