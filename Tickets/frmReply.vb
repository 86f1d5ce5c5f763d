''' <summary>
''' Compose form for a reply; the recipient's mobile number is read from Tag, and closing without
''' Send queues nothing.
''' </summary>
Public Class frmReply

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click
        SaveOutBox()
        Me.Close()
    End Sub

    Private Function SaveOutBox() As Integer
        Dim MaxId As Integer
        Try
            ' Empty text queues nothing, but the Send handler still closes the form.
            If Me.txtMsg.Text = "" Then Exit Function
            MaxId = GD.DB.GetMax("OutBox", "ID")
            ' Values follow the field-list order, joined by "|", with the signature on a new line
            ' after the text. The text goes last, so a "|" in it stays in the text.
            GD.DB.ExecuteNonQuery("Add", "OutBox", "ID|MobileNo|Sender|MsgDate|Msg", _
                                  MaxId.ToString + "|" + Me.Tag + "|" + GD.SmsSender + "|" + Now + "|" + Me.txtMsg.Text + vbNewLine + GD.EndSMS, "")
        Catch ex As Exception
            GD.Errors.ErrLogger(ex.Message, Erl, Me.Name, "SaveOutBox", Nothing)
            ErrorMsgBox(ex.Message, GD.Title, False)
        End Try
    End Function

End Class
