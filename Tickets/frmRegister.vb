' Registers the program against a modem on a serial port: on load the form reads the modem's
' serial number with an AT command, expands its digits into a scrambled 12-character code shown
' one character per box, and checks any previously saved key against that code. If the saved key
' passes, the form sets an OK result without user input; otherwise the user types a key into four
' boxes and btnOK_Click checks it the same way, saving key and port on success. The sPort field is
' shared: getIMSI opens it and may leave it open, and btnClose_Click closes it. The port name must
' already be in the form's Tag before loading.
Imports System.IO.Ports
Public Class frmRegister
    ''' <summary>
    ''' Codes derived in frmRegister_Load from the modem serial: newIMSI1 is the full digit
    ''' expansion, newIMSI2 the 12-character code passed to IsKeyOK, and newIMSI3 a spaced-out copy
    ''' of newIMSI2.
    ''' </summary>
    Dim newIMSI1 As String
    Dim newIMSI2 As String
    Dim newIMSI3 As String
    ''' <summary>
    ''' Passed, together with the typed or saved key and newIMSI2, to COwnerRegistration.IsKeyOK in
    ''' both the load check and the OK button check.
    ''' </summary>
    Private Const strKey As String = "<LICENSE_KEY_SECRET>"
    Dim sPort As SerialPort

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        sPort.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the first all-numeric line of the modem's reply to AT+CGSN, or Nothing when Tag is
    ''' empty, the reply holds no numeric line, polling runs out, or any exception occurs, since the
    ''' Catch swallows errors.
    ''' </summary>
    Private Function getIMSI()
        Dim step1 As Integer = 1
        Try
            Dim str1 As String, str2() As String, str3 As String
            Dim CountRep As Integer
            sPort = New SerialPort
            step1 = 2
            step1 = 3
            If sPort.IsOpen And sPort IsNot Nothing Then sPort.Close()
            step1 = 4
            ' With no port name in Tag nothing is sent and the result is Nothing, which
            ' frmRegister_Load treats like an empty reply.
            If Me.Tag = "" Then Exit Function
            step1 = 5
            sPort.DataBits = 8
            step1 = 6
            sPort.BaudRate = 115200
            step1 = 7
            sPort.Parity = Parity.None
            step1 = 8
            sPort.PortName = CStr(Me.Tag)
            step1 = 9
            sPort.StopBits = StopBits.One
            step1 = 10
            sPort.Encoding = System.Text.Encoding.ASCII
            step1 = 11
            sPort.Open()
            If Not sPort.IsOpen Then sPort.Open()
            step1 = 12
            'read modem serial
            CountRep = 0
            step1 = 13
            sPort.DiscardOutBuffer()
            step1 = 14
            ' WriteLine also appends the port's NewLine after the explicit CR LF.
            sPort.WriteLine("AT+CGSN" & Chr(13) & Chr(10))
            step1 = 15
            str1 = ""
            step1 = 16
            ' Polls ReadExisting with no wait and accumulates the text until the trimmed reply
            ' ends with OK or ERROR.
            Do While Strings.Right(str1.Trim(), 2) <> "OK"
                step1 = 17
                str3 = sPort.ReadExisting
                step1 = 18
                str1 = str1 & str3
                step1 = 19
                If Strings.Right(str1.Trim(), 5) = "ERROR" Then Exit Do
                step1 = 20
                CountRep = CountRep + 1
                step1 = 21
                ' The limit is a count of reads, not a time, so how long it waits depends on
                ' machine speed; the result is then Nothing.
                If CountRep = 15000 Then Exit Function
                step1 = 22
            Loop
            step1 = 23
            ' Splitting on CR alone keeps the LF in each piece; for a reply of CR LF, digits, CR
            ' LF, CR LF, OK, CR LF, the second piece is LF plus the digits, its trimmed form is
            ' numeric, and it is returned untrimmed.
            str2 = str1.Split(Chr(13))
            step1 = 24
            For x As Integer = 0 To str2.Length - 1
                step1 = 25
                If IsNumeric(str2(x).Trim()) Then
                    step1 = 26
                    getIMSI = str2(x)
                    Exit Function
                End If
                step1 = 28
            Next
            ' Reached only when no line was numeric, for example an ERROR reply, so the result is
            ' Nothing.
            sPort.Close()
            step1 = 29
        Catch ex As Exception
            step1 = 31
        End Try
    End Function

    ''' <summary>
    ''' Joins the four key boxes into one string and checks it against newIMSI2; on success the key
    ''' and the port name are stored under application M, section Tckt, so frmRegister_Load can
    ''' recheck them on the next start.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim step1 As Integer = 1
        Try
            step1 = 2
            Dim SerialNo As String
            step1 = 3
            step1 = 4
            SerialNo = txtKey1.Text & txtKey2.Text & txtKey3.Text & txtKey4.Text
            step1 = 5
            Dim objReg As New COwnerRegistration
            step1 = 6
            If objReg.IsKeyOK(SerialNo, strKey, newIMSI2) Then
                step1 = 7
                ' Both values pass through GD.Security.EncryptPassword first; frmRegister_Load
                ' reverses the key with DecryptPassword before checking it.
                SaveSetting("M", "Tckt", "R", GD.Security.EncryptPassword(SerialNo))
                step1 = 8
                SaveSetting("M", "Tckt", "C", GD.Security.EncryptPassword(CStr(Me.Tag)))
                step1 = 9
                MsgBox("نشكرك لشراء النسخة الأصلية...!!!", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, GD.Title)
                step1 = 10
                GD.IsReg = True
                step1 = 11
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Dim PID As String = Application.StartupPath & "\SupervisorTickets.exe"
                ' Starts the executable from the startup folder minimized and does not wait for it
                ' before closing this form.
                Shell(PID, AppWinStyle.MinimizedFocus, False)
                step1 = 12
                Me.Close()
                step1 = 13
            Else
                step1 = 14
                MsgBox("هذه النسخة بحاجة إلى مفتاح المنتج حتى يتم ترخيصها...!!!", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, GD.Title)
                step1 = 15
            End If
            step1 = 16
            objReg = Nothing
            step1 = 17
        Catch ex As Exception
            step1 = 18
            GD.Errors.ErrLogger(ex.Message, Erl(), Me.Name, "btnOK_Click", Nothing)
            step1 = 19
            ErrorMsgBox(ex.Message, GD.Title, False)
            step1 = 20
        End Try
    End Sub

    ''' <summary>
    ''' Expands each decimal digit of imsi, left to right, into a fixed group of two or three
    ''' characters; for example 40 gives "4R" then "EE4", that is "4REE4". Digits 3 and 9 map to the
    ''' same group, so different serials can give the same text.
    ''' </summary>
    Private Function addCharToIMSI(ByVal imsi As Long) As String
        Dim step1 As Integer = 1

        Try
            step1 = 2
            Dim count As Integer, chrArr As Integer, newSTR As String
            step1 = 3
            step1 = 4
            step1 = 5
            step1 = 6
            count = Len(CStr(imsi))
            step1 = 7
            For i As Integer = 1 To count
                step1 = 8
                chrArr = CInt(Mid(CStr(imsi), i, 1))
                step1 = 9
                Select Case chrArr
                    Case 0
                        step1 = 10
                        newSTR = newSTR & "EE4"
                        step1 = 11
                    Case 1
                        step1 = 12
                        newSTR = newSTR & "GR4"
                        step1 = 13
                    Case 2
                        step1 = 14
                        newSTR = newSTR & "FBG"
                        step1 = 15
                    Case 3
                        step1 = 16
                        newSTR = newSTR & "44R"
                        step1 = 17
                    Case 4
                        step1 = 18
                        newSTR = newSTR & "4R"
                        step1 = 19
                    Case 5
                        step1 = 20
                        newSTR = newSTR & "4G"
                        step1 = 21
                    Case 6
                        step1 = 22
                        newSTR = newSTR & "RRE"
                        step1 = 23
                    Case 7
                        step1 = 24
                        newSTR = newSTR & "33R"
                        step1 = 25
                    Case 8
                        step1 = 26
                        newSTR = newSTR & "FDD"
                        step1 = 27
                    Case 9
                        step1 = 28
                        newSTR = newSTR & "44R"
                        step1 = 29
                End Select
                step1 = 30
            Next
            step1 = 31
            addCharToIMSI = newSTR
        Catch ex As Exception
            step1 = 33
            GD.Errors.ErrLogger(ex.Message, Erl(), Me.Name, "addCharToIMSI", Nothing)
            step1 = 34
            ErrorMsgBox(ex.Message, GD.Title, False)
            step1 = 35
        End Try
    End Function

    Private Sub frmRegister_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim step1 As Integer = 1
        lblProgName.Text = GD.Title
        step1 = 2
        Try
            step1 = 3
            txtSerial1.Text = ""
            step1 = 4
            txtSerial2.Text = ""
            step1 = 5
            txtSerial3.Text = ""
            step1 = 6
            txtSerial4.Text = ""
            step1 = 7
            txtSerial5.Text = ""
            step1 = 8
            txtSerial6.Text = ""
            step1 = 9
            txtSerial7.Text = ""
            step1 = 10
            txtSerial8.Text = ""
            step1 = 11
            txtSerial9.Text = ""
            step1 = 12
            txtSerial10.Text = ""
            step1 = 13
            txtSerial11.Text = ""
            step1 = 14
            txtSerial12.Text = ""
            step1 = 15
            Dim retIMSI As String
            retIMSI = getIMSI()
            step1 = 16
            ' A Nothing result from getIMSI compares equal to an empty string, so a failed read
            ' also minimizes and closes the form.
            If retIMSI = "" Then Me.WindowState = FormWindowState.Minimized : Me.Close()
            step1 = 17
            If UCase(retIMSI.Trim()) = "ERROR" Then Exit Sub
            txtModemSerial.Text = retIMSI
            step1 = 18
            ' The string is converted to Long for the call, so any leading zeros of the serial do
            ' not reach the expansion.
            newIMSI1 = addCharToIMSI(retIMSI)
            step1 = 19
            ' A 15-digit serial expands to between 30 and 45 characters, so characters 20 to 28
            ' always exist; with "RE4" appended newIMSI2 is 12 characters, one for each txtSerial
            ' box.
            newIMSI2 = Mid(newIMSI1, 20, 9) & "RE4"
            step1 = 20
            ' Builds newIMSI2's characters in pairs, each pair followed by a space.
            newIMSI3 = Strings.Left(newIMSI2, 2) & " "
            step1 = 21
            newIMSI3 = newIMSI3 & Mid(newIMSI2, 3, 2) & " "
            step1 = 22
            newIMSI3 = newIMSI3 & Mid(newIMSI2, 5, 2) & " "
            step1 = 23
            newIMSI3 = newIMSI3 & Mid(newIMSI2, 7, 2) & " "
            step1 = 24
            newIMSI3 = newIMSI3 & Mid(newIMSI2, 9, 2) & " "
            step1 = 25
            newIMSI3 = newIMSI3 & Mid(newIMSI2, 11, 2) & " "
            step1 = 26
            txtSerial1.Text = Strings.Left(newIMSI2, 1)
            step1 = 27
            txtSerial2.Text = Mid(newIMSI2, 2, 1)
            step1 = 28
            txtSerial3.Text = Mid(newIMSI2, 3, 1)
            step1 = 29
            txtSerial4.Text = Mid(newIMSI2, 4, 1)
            step1 = 30
            txtSerial5.Text = Mid(newIMSI2, 5, 1)
            step1 = 31
            txtSerial6.Text = Mid(newIMSI2, 6, 1)
            step1 = 32
            txtSerial7.Text = Mid(newIMSI2, 7, 1)
            step1 = 33
            txtSerial8.Text = Mid(newIMSI2, 8, 1)
            step1 = 34
            txtSerial9.Text = Mid(newIMSI2, 9, 1)
            step1 = 35
            txtSerial10.Text = Mid(newIMSI2, 10, 1)
            step1 = 36
            txtSerial11.Text = Mid(newIMSI2, 11, 1)
            step1 = 37
            txtSerial12.Text = Mid(newIMSI2, 12, 1)
            step1 = 38
            Dim SerialNo As String
            step1 = 39
            ' The default "0" means no key has been saved yet, which skips the silent check.
            SerialNo = GetSetting("M", "Tckt", "R", "0")
            step1 = 40
            If SerialNo <> "0" Then
                step1 = 41
                step1 = 42
                step1 = 43
                SerialNo = GD.Security.DecryptPassword(SerialNo)
                step1 = 44
                Dim objReg As New COwnerRegistration
                step1 = 45
                If objReg.IsKeyOK(SerialNo, strKey, newIMSI2) Then
                    step1 = 46
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    step1 = 47
                    ' Moves the form off-screen so it isn't seen while it finishes with an OK
                    ' result.
                    Me.Left = -1000
                    step1 = 48
                    Exit Sub
                End If
                step1 = 50
            End If
            step1 = 51
        Catch ex As Exception
            step1 = 52
            ' Errors here are only logged, not shown to the user as in the other handlers.
            GD.Errors.ErrLogger(ex.Message, Erl(), Me.Name, "frmRegister_Load", Nothing)
            step1 = 54
        End Try
    End Sub

    Private Sub lblLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        ' Opens the vendor web page with the system's default handler for the address.
        System.Diagnostics.Process.Start("www.vendor.example")
    End Sub
End Class
