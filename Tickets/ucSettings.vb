''' <summary>
''' Edits the one Settings row that the client and the service read (readSettings). SmsPass and
''' DBUsrPass are stored encrypted. Picking a modem port runs the licence check against that
''' port's modem; Save stores the row and applies it.
''' </summary>
Public Class ucSettings

    ''' <summary>
    ''' ReSendOutBox and ReceiveSMS are raised to at least 1 before they are shown. For example, a
    ''' stored 0 appears as 1, and Save then writes 1 back to the row.
    ''' </summary>
    Private Sub ucSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSmsUser.Text = GD.SmsUser
        txtSmsPass.Text = GD.SmsPass
        numReSendOutBox.Value = Math.Max(GD.ReSendOutBox, 1)
        numReceiveSMS.Value = Math.Max(GD.ReceiveSMS, 1)
        txtEndSMS.Text = GD.EndSMS
        txtDBHost.Text = GD.DBHost
        txtDBName.Text = GD.DBName
        txtDBUsrName.Text = GD.DBUsrName
        txtDBUsrPass.Text = GD.DBUsrPass
        chkFieldChk.Checked = GD.FieldChk
        numFieldNo.Value = GD.FieldNo
        txtTcktUserName.Text = GD.tcktUserName
        txtTcktPassword.Text = GD.tcktPassword
        ' Any failure while listing ports or selecting the stored one is swallowed, so the sender
        ' list below still loads and the port combo keeps whatever it had.
        Try
            fillCmbPorts(cmbPorts)
            cmbPorts.SelectedValue = GD.Port
        Catch ex As Exception
        End Try
        ' The sender list is built from the stored credentials. The stored sender is then put in
        ' as text, even if it is not among the listed senders.
        getCmbSmsSender(cmbSmsSender, GD.SmsUser, GD.SmsPass)
        cmbSmsSender.Text = GD.SmsSender
    End Sub

    ''' <summary>
    ''' Uses the credentials as typed rather than the saved ones, so a changed user or password can
    ''' be tried before Save.
    ''' </summary>
    Private Sub btnSenders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSenders.Click
        getCmbSmsSender(cmbSmsSender, txtSmsUser.Text, txtSmsPass.Text)
    End Sub

    ''' <summary>
    ''' WinForms raises SelectionChangeCommitted only when the user picks an item, so setting
    ''' SelectedValue in Load does not run the licence check.
    ''' </summary>
    Private Sub cmbPorts_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPorts.SelectionChangeCommitted
        chkRegister(cmbPorts)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' With no item selected, the port already in GD is kept.
            Dim port As String = If(cmbPorts.SelectedValue Is Nothing, GD.Port, cmbPorts.SelectedValue.ToString)
            ' Names and values are matched by position in the two "|" lists. CInt turns the
            ' checkbox's True into -1 and False into 0.
            GD.DB.ExecuteNonQuery("Update", "Settings", "SmsUser|SmsPass|SmsSender|Port|ReSendOutBox|ReceiveSMS|EndSMS|DBHost|DBName|DBUsrName|DBUsrPass|FieldChk|FieldNo|TcktUserName|TcktPassword", _
                                  txtSmsUser.Text & "|" & GD.Security.EncryptPassword(txtSmsPass.Text) & "|" & cmbSmsSender.Text & "|" & port & "|" & _
                                  numReSendOutBox.Value.ToString & "|" & numReceiveSMS.Value.ToString & "|" & txtEndSMS.Text & "|" & txtDBHost.Text & "|" & _
                                  txtDBName.Text & "|" & txtDBUsrName.Text & "|" & GD.Security.EncryptPassword(txtDBUsrPass.Text) & "|" & _
                                  CInt(chkFieldChk.Checked).ToString & "|" & numFieldNo.Value.ToString & "|" & txtTcktUserName.Text & "|" & txtTcktPassword.Text, "")
            ' GD is reloaded from the saved row, then any open MySQL connection is closed before
            ' it is reopened.
            readSettings()
            If GD.ConMySQL.State = ConnectionState.Open Then GD.ConMySQL.Close()
            openConMySql()
            GD.IntCon = True
            GD.Domain = getDomain()
        Catch ex As Exception
            ' A failure at any step sets IntCon False, logs and shows the message, but the row may
            ' already have been written.
            GD.IntCon = False
            GD.Errors.ErrLogger(ex.Message, Erl, Me.Name, "btnSave_Click", Nothing)
            ErrorMsgBox(ex.Message, GD.Title)
        End Try
    End Sub

End Class
