<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSmsUser = New System.Windows.Forms.Label
        Me.txtSmsUser = New System.Windows.Forms.TextBox
        Me.lblSmsPass = New System.Windows.Forms.Label
        Me.txtSmsPass = New System.Windows.Forms.TextBox
        Me.lblSmsSender = New System.Windows.Forms.Label
        Me.cmbSmsSender = New System.Windows.Forms.ComboBox
        Me.lblPorts = New System.Windows.Forms.Label
        Me.cmbPorts = New System.Windows.Forms.ComboBox
        Me.lblReSendOutBox = New System.Windows.Forms.Label
        Me.numReSendOutBox = New System.Windows.Forms.NumericUpDown
        Me.lblReceiveSMS = New System.Windows.Forms.Label
        Me.numReceiveSMS = New System.Windows.Forms.NumericUpDown
        Me.lblEndSMS = New System.Windows.Forms.Label
        Me.txtEndSMS = New System.Windows.Forms.TextBox
        Me.lblDBHost = New System.Windows.Forms.Label
        Me.txtDBHost = New System.Windows.Forms.TextBox
        Me.lblDBName = New System.Windows.Forms.Label
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.lblDBUsrName = New System.Windows.Forms.Label
        Me.txtDBUsrName = New System.Windows.Forms.TextBox
        Me.lblDBUsrPass = New System.Windows.Forms.Label
        Me.txtDBUsrPass = New System.Windows.Forms.TextBox
        Me.lblFieldNo = New System.Windows.Forms.Label
        Me.numFieldNo = New System.Windows.Forms.NumericUpDown
        Me.lblTcktUserName = New System.Windows.Forms.Label
        Me.txtTcktUserName = New System.Windows.Forms.TextBox
        Me.lblTcktPassword = New System.Windows.Forms.Label
        Me.txtTcktPassword = New System.Windows.Forms.TextBox
        Me.chkFieldChk = New System.Windows.Forms.CheckBox
        Me.btnSenders = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        CType(Me.numReSendOutBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numReceiveSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFieldNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSmsUser
        '
        Me.lblSmsUser.Location = New System.Drawing.Point(560, 18)
        Me.lblSmsUser.Name = "lblSmsUser"
        Me.lblSmsUser.Size = New System.Drawing.Size(180, 13)
        Me.lblSmsUser.TabIndex = 0
        Me.lblSmsUser.Text = "اسم مستخدم الرسائل"
        '
        'txtSmsUser
        '
        Me.txtSmsUser.Location = New System.Drawing.Point(330, 15)
        Me.txtSmsUser.Name = "txtSmsUser"
        Me.txtSmsUser.Size = New System.Drawing.Size(220, 20)
        Me.txtSmsUser.TabIndex = 1
        '
        'lblSmsPass
        '
        Me.lblSmsPass.Location = New System.Drawing.Point(560, 48)
        Me.lblSmsPass.Name = "lblSmsPass"
        Me.lblSmsPass.Size = New System.Drawing.Size(180, 13)
        Me.lblSmsPass.TabIndex = 2
        Me.lblSmsPass.Text = "كلمة مرور الرسائل"
        '
        'txtSmsPass
        '
        Me.txtSmsPass.Location = New System.Drawing.Point(330, 45)
        Me.txtSmsPass.Name = "txtSmsPass"
        Me.txtSmsPass.Size = New System.Drawing.Size(220, 20)
        Me.txtSmsPass.TabIndex = 3
        Me.txtSmsPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSmsPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'lblSmsSender
        '
        Me.lblSmsSender.Location = New System.Drawing.Point(560, 78)
        Me.lblSmsSender.Name = "lblSmsSender"
        Me.lblSmsSender.Size = New System.Drawing.Size(180, 13)
        Me.lblSmsSender.TabIndex = 4
        Me.lblSmsSender.Text = "اسم المرسل"
        '
        'cmbSmsSender
        '
        Me.cmbSmsSender.Location = New System.Drawing.Point(330, 75)
        Me.cmbSmsSender.Name = "cmbSmsSender"
        Me.cmbSmsSender.Size = New System.Drawing.Size(220, 20)
        Me.cmbSmsSender.TabIndex = 5
        '
        'lblPorts
        '
        Me.lblPorts.Location = New System.Drawing.Point(560, 108)
        Me.lblPorts.Name = "lblPorts"
        Me.lblPorts.Size = New System.Drawing.Size(180, 13)
        Me.lblPorts.TabIndex = 6
        Me.lblPorts.Text = "منفذ المودم"
        '
        'cmbPorts
        '
        Me.cmbPorts.Location = New System.Drawing.Point(330, 105)
        Me.cmbPorts.Name = "cmbPorts"
        Me.cmbPorts.Size = New System.Drawing.Size(220, 20)
        Me.cmbPorts.TabIndex = 7
        Me.cmbPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblReSendOutBox
        '
        Me.lblReSendOutBox.Location = New System.Drawing.Point(560, 138)
        Me.lblReSendOutBox.Name = "lblReSendOutBox"
        Me.lblReSendOutBox.Size = New System.Drawing.Size(180, 13)
        Me.lblReSendOutBox.TabIndex = 8
        Me.lblReSendOutBox.Text = "إعادة إرسال الصادر كل (دقيقة)"
        '
        'numReSendOutBox
        '
        Me.numReSendOutBox.Location = New System.Drawing.Point(330, 135)
        Me.numReSendOutBox.Name = "numReSendOutBox"
        Me.numReSendOutBox.Size = New System.Drawing.Size(220, 20)
        Me.numReSendOutBox.TabIndex = 9
        Me.numReSendOutBox.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.numReSendOutBox.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblReceiveSMS
        '
        Me.lblReceiveSMS.Location = New System.Drawing.Point(560, 168)
        Me.lblReceiveSMS.Name = "lblReceiveSMS"
        Me.lblReceiveSMS.Size = New System.Drawing.Size(180, 13)
        Me.lblReceiveSMS.TabIndex = 10
        Me.lblReceiveSMS.Text = "قراءة الرسائل كل (ثانية)"
        '
        'numReceiveSMS
        '
        Me.numReceiveSMS.Location = New System.Drawing.Point(330, 165)
        Me.numReceiveSMS.Name = "numReceiveSMS"
        Me.numReceiveSMS.Size = New System.Drawing.Size(220, 20)
        Me.numReceiveSMS.TabIndex = 11
        Me.numReceiveSMS.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.numReceiveSMS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblEndSMS
        '
        Me.lblEndSMS.Location = New System.Drawing.Point(560, 198)
        Me.lblEndSMS.Name = "lblEndSMS"
        Me.lblEndSMS.Size = New System.Drawing.Size(180, 13)
        Me.lblEndSMS.TabIndex = 12
        Me.lblEndSMS.Text = "توقيع الرسائل"
        '
        'txtEndSMS
        '
        Me.txtEndSMS.Location = New System.Drawing.Point(330, 195)
        Me.txtEndSMS.Name = "txtEndSMS"
        Me.txtEndSMS.Size = New System.Drawing.Size(220, 20)
        Me.txtEndSMS.TabIndex = 13
        '
        'lblDBHost
        '
        Me.lblDBHost.Location = New System.Drawing.Point(560, 228)
        Me.lblDBHost.Name = "lblDBHost"
        Me.lblDBHost.Size = New System.Drawing.Size(180, 13)
        Me.lblDBHost.TabIndex = 14
        Me.lblDBHost.Text = "خادم قاعدة البيانات"
        '
        'txtDBHost
        '
        Me.txtDBHost.Location = New System.Drawing.Point(330, 225)
        Me.txtDBHost.Name = "txtDBHost"
        Me.txtDBHost.Size = New System.Drawing.Size(220, 20)
        Me.txtDBHost.TabIndex = 15
        Me.txtDBHost.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'lblDBName
        '
        Me.lblDBName.Location = New System.Drawing.Point(560, 258)
        Me.lblDBName.Name = "lblDBName"
        Me.lblDBName.Size = New System.Drawing.Size(180, 13)
        Me.lblDBName.TabIndex = 16
        Me.lblDBName.Text = "اسم قاعدة البيانات"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(330, 255)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(220, 20)
        Me.txtDBName.TabIndex = 17
        Me.txtDBName.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'lblDBUsrName
        '
        Me.lblDBUsrName.Location = New System.Drawing.Point(560, 288)
        Me.lblDBUsrName.Name = "lblDBUsrName"
        Me.lblDBUsrName.Size = New System.Drawing.Size(180, 13)
        Me.lblDBUsrName.TabIndex = 18
        Me.lblDBUsrName.Text = "مستخدم قاعدة البيانات"
        '
        'txtDBUsrName
        '
        Me.txtDBUsrName.Location = New System.Drawing.Point(330, 285)
        Me.txtDBUsrName.Name = "txtDBUsrName"
        Me.txtDBUsrName.Size = New System.Drawing.Size(220, 20)
        Me.txtDBUsrName.TabIndex = 19
        Me.txtDBUsrName.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'lblDBUsrPass
        '
        Me.lblDBUsrPass.Location = New System.Drawing.Point(560, 318)
        Me.lblDBUsrPass.Name = "lblDBUsrPass"
        Me.lblDBUsrPass.Size = New System.Drawing.Size(180, 13)
        Me.lblDBUsrPass.TabIndex = 20
        Me.lblDBUsrPass.Text = "كلمة مرور قاعدة البيانات"
        '
        'txtDBUsrPass
        '
        Me.txtDBUsrPass.Location = New System.Drawing.Point(330, 315)
        Me.txtDBUsrPass.Name = "txtDBUsrPass"
        Me.txtDBUsrPass.Size = New System.Drawing.Size(220, 20)
        Me.txtDBUsrPass.TabIndex = 21
        Me.txtDBUsrPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDBUsrPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'lblFieldNo
        '
        Me.lblFieldNo.Location = New System.Drawing.Point(560, 348)
        Me.lblFieldNo.Name = "lblFieldNo"
        Me.lblFieldNo.Size = New System.Drawing.Size(180, 13)
        Me.lblFieldNo.TabIndex = 22
        Me.lblFieldNo.Text = "رقم حقل الجوال"
        '
        'numFieldNo
        '
        Me.numFieldNo.Location = New System.Drawing.Point(330, 345)
        Me.numFieldNo.Name = "numFieldNo"
        Me.numFieldNo.Size = New System.Drawing.Size(220, 20)
        Me.numFieldNo.TabIndex = 23
        Me.numFieldNo.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'lblTcktUserName
        '
        Me.lblTcktUserName.Location = New System.Drawing.Point(560, 378)
        Me.lblTcktUserName.Name = "lblTcktUserName"
        Me.lblTcktUserName.Size = New System.Drawing.Size(180, 13)
        Me.lblTcktUserName.TabIndex = 24
        Me.lblTcktUserName.Text = "مستخدم نظام التذاكر"
        '
        'txtTcktUserName
        '
        Me.txtTcktUserName.Location = New System.Drawing.Point(330, 375)
        Me.txtTcktUserName.Name = "txtTcktUserName"
        Me.txtTcktUserName.Size = New System.Drawing.Size(220, 20)
        Me.txtTcktUserName.TabIndex = 25
        Me.txtTcktUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'lblTcktPassword
        '
        Me.lblTcktPassword.Location = New System.Drawing.Point(560, 408)
        Me.lblTcktPassword.Name = "lblTcktPassword"
        Me.lblTcktPassword.Size = New System.Drawing.Size(180, 13)
        Me.lblTcktPassword.TabIndex = 26
        Me.lblTcktPassword.Text = "كلمة مرور نظام التذاكر"
        '
        'txtTcktPassword
        '
        Me.txtTcktPassword.Location = New System.Drawing.Point(330, 405)
        Me.txtTcktPassword.Name = "txtTcktPassword"
        Me.txtTcktPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtTcktPassword.TabIndex = 27
        Me.txtTcktPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtTcktPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'chkFieldChk
        '
        Me.chkFieldChk.Location = New System.Drawing.Point(130, 345)
        Me.chkFieldChk.Name = "chkFieldChk"
        Me.chkFieldChk.Size = New System.Drawing.Size(190, 24)
        Me.chkFieldChk.TabIndex = 28
        Me.chkFieldChk.Text = "الجوال في حقل إضافي للعميل"
        Me.chkFieldChk.UseVisualStyleBackColor = True
        '
        'btnSenders
        '
        Me.btnSenders.Location = New System.Drawing.Point(230, 73)
        Me.btnSenders.Name = "btnSenders"
        Me.btnSenders.Size = New System.Drawing.Size(90, 24)
        Me.btnSenders.TabIndex = 29
        Me.btnSenders.Text = "جلب المرسلين"
        Me.btnSenders.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Image = My.Resources.Resources.Save
        Me.btnSave.Location = New System.Drawing.Point(330, 445)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 32)
        Me.btnSave.TabIndex = 30
        Me.btnSave.Text = "حفظ"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'ucSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSenders)
        Me.Controls.Add(Me.chkFieldChk)
        Me.Controls.Add(Me.txtSmsUser)
        Me.Controls.Add(Me.lblSmsUser)
        Me.Controls.Add(Me.txtSmsPass)
        Me.Controls.Add(Me.lblSmsPass)
        Me.Controls.Add(Me.cmbSmsSender)
        Me.Controls.Add(Me.lblSmsSender)
        Me.Controls.Add(Me.cmbPorts)
        Me.Controls.Add(Me.lblPorts)
        Me.Controls.Add(Me.numReSendOutBox)
        Me.Controls.Add(Me.lblReSendOutBox)
        Me.Controls.Add(Me.numReceiveSMS)
        Me.Controls.Add(Me.lblReceiveSMS)
        Me.Controls.Add(Me.txtEndSMS)
        Me.Controls.Add(Me.lblEndSMS)
        Me.Controls.Add(Me.txtDBHost)
        Me.Controls.Add(Me.lblDBHost)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.lblDBName)
        Me.Controls.Add(Me.txtDBUsrName)
        Me.Controls.Add(Me.lblDBUsrName)
        Me.Controls.Add(Me.txtDBUsrPass)
        Me.Controls.Add(Me.lblDBUsrPass)
        Me.Controls.Add(Me.numFieldNo)
        Me.Controls.Add(Me.lblFieldNo)
        Me.Controls.Add(Me.txtTcktUserName)
        Me.Controls.Add(Me.lblTcktUserName)
        Me.Controls.Add(Me.txtTcktPassword)
        Me.Controls.Add(Me.lblTcktPassword)
        Me.Name = "ucSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(754, 498)
        CType(Me.numReSendOutBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numReceiveSMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFieldNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSmsUser As System.Windows.Forms.Label
    Friend WithEvents txtSmsUser As System.Windows.Forms.TextBox
    Friend WithEvents lblSmsPass As System.Windows.Forms.Label
    Friend WithEvents txtSmsPass As System.Windows.Forms.TextBox
    Friend WithEvents lblSmsSender As System.Windows.Forms.Label
    Friend WithEvents cmbSmsSender As System.Windows.Forms.ComboBox
    Friend WithEvents lblPorts As System.Windows.Forms.Label
    Friend WithEvents cmbPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblReSendOutBox As System.Windows.Forms.Label
    Friend WithEvents numReSendOutBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblReceiveSMS As System.Windows.Forms.Label
    Friend WithEvents numReceiveSMS As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblEndSMS As System.Windows.Forms.Label
    Friend WithEvents txtEndSMS As System.Windows.Forms.TextBox
    Friend WithEvents lblDBHost As System.Windows.Forms.Label
    Friend WithEvents txtDBHost As System.Windows.Forms.TextBox
    Friend WithEvents lblDBName As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents lblDBUsrName As System.Windows.Forms.Label
    Friend WithEvents txtDBUsrName As System.Windows.Forms.TextBox
    Friend WithEvents lblDBUsrPass As System.Windows.Forms.Label
    Friend WithEvents txtDBUsrPass As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldNo As System.Windows.Forms.Label
    Friend WithEvents numFieldNo As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTcktUserName As System.Windows.Forms.Label
    Friend WithEvents txtTcktUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblTcktPassword As System.Windows.Forms.Label
    Friend WithEvents txtTcktPassword As System.Windows.Forms.TextBox
    Friend WithEvents chkFieldChk As System.Windows.Forms.CheckBox
    Friend WithEvents btnSenders As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
