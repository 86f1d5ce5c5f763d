<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProcedures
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.btnForAll = New System.Windows.Forms.Button
        Me.prog = New System.Windows.Forms.ProgressBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel
        Me.btnSendSms = New System.Windows.Forms.Button
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblChrCount = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblMsgCount = New System.Windows.Forms.Label
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSmsBody = New System.Windows.Forms.TextBox
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbSmsSender = New System.Windows.Forms.ComboBox
        Me.btnClientName = New System.Windows.Forms.Button
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblClientsNum = New System.Windows.Forms.Label
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel
        Me.btnPreparing = New System.Windows.Forms.Button
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbProducts = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbStatus = New System.Windows.Forms.ComboBox
        Me.dgMobiles = New System.Windows.Forms.DataGridView
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.dgMobiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnForAll)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(754, 69)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'btnForAll
        '
        Me.btnForAll.Location = New System.Drawing.Point(616, 28)
        Me.btnForAll.Name = "btnForAll"
        Me.btnForAll.Size = New System.Drawing.Size(135, 36)
        Me.btnForAll.TabIndex = 0
        Me.btnForAll.Text = "ارسال لكل الفواتير"
        Me.btnForAll.UseVisualStyleBackColor = True
        '
        'prog
        '
        Me.prog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.prog.Location = New System.Drawing.Point(0, 479)
        Me.prog.Name = "prog"
        Me.prog.Size = New System.Drawing.Size(754, 19)
        Me.prog.TabIndex = 1
        Me.prog.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel7)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel8)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel6)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel5)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel3)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(754, 361)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "مراسلة العملاء SMS "
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.Controls.Add(Me.btnSendSms)
        Me.FlowLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(3, 322)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(748, 43)
        Me.FlowLayoutPanel7.TabIndex = 5
        '
        'btnSendSms
        '
        Me.btnSendSms.Enabled = False
        Me.btnSendSms.Location = New System.Drawing.Point(627, 3)
        Me.btnSendSms.Name = "btnSendSms"
        Me.btnSendSms.Size = New System.Drawing.Size(118, 32)
        Me.btnSendSms.TabIndex = 3
        Me.btnSendSms.Text = "ارسال"
        Me.btnSendSms.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel8.Controls.Add(Me.lblChrCount)
        Me.FlowLayoutPanel8.Controls.Add(Me.Label8)
        Me.FlowLayoutPanel8.Controls.Add(Me.lblMsgCount)
        Me.FlowLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(3, 289)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(748, 33)
        Me.FlowLayoutPanel8.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(669, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(76, 18)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "عدد الأحرف :"
        '
        'lblChrCount
        '
        Me.lblChrCount.AutoSize = True
        Me.lblChrCount.Location = New System.Drawing.Point(650, 0)
        Me.lblChrCount.Name = "lblChrCount"
        Me.lblChrCount.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblChrCount.Size = New System.Drawing.Size(13, 18)
        Me.lblChrCount.TabIndex = 3
        Me.lblChrCount.Text = "0"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(568, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label8.Size = New System.Drawing.Size(76, 18)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "عدد الرسائل :"
        '
        'lblMsgCount
        '
        Me.lblMsgCount.AutoSize = True
        Me.lblMsgCount.Location = New System.Drawing.Point(549, 0)
        Me.lblMsgCount.Name = "lblMsgCount"
        Me.lblMsgCount.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblMsgCount.Size = New System.Drawing.Size(13, 18)
        Me.lblMsgCount.TabIndex = 5
        Me.lblMsgCount.Text = "0"
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel6.Controls.Add(Me.txtSmsBody)
        Me.FlowLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(3, 220)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(748, 69)
        Me.FlowLayoutPanel6.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(669, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(76, 18)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "نص الرسالة:"
        '
        'txtSmsBody
        '
        Me.txtSmsBody.Enabled = False
        Me.txtSmsBody.Location = New System.Drawing.Point(258, 3)
        Me.txtSmsBody.Multiline = True
        Me.txtSmsBody.Name = "txtSmsBody"
        Me.txtSmsBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSmsBody.Size = New System.Drawing.Size(405, 56)
        Me.txtSmsBody.TabIndex = 2
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.Label4)
        Me.FlowLayoutPanel5.Controls.Add(Me.cmbSmsSender)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnClientName)
        Me.FlowLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(3, 187)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(748, 33)
        Me.FlowLayoutPanel5.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(669, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(76, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "اسم المرسل :"
        '
        'cmbSmsSender
        '
        Me.cmbSmsSender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSmsSender.Enabled = False
        Me.cmbSmsSender.FormattingEnabled = True
        Me.cmbSmsSender.Location = New System.Drawing.Point(562, 3)
        Me.cmbSmsSender.Name = "cmbSmsSender"
        Me.cmbSmsSender.Size = New System.Drawing.Size(101, 21)
        Me.cmbSmsSender.TabIndex = 10
        '
        'btnClientName
        '
        Me.btnClientName.Enabled = False
        Me.btnClientName.Location = New System.Drawing.Point(483, 3)
        Me.btnClientName.Name = "btnClientName"
        Me.btnClientName.Size = New System.Drawing.Size(73, 24)
        Me.btnClientName.TabIndex = 12
        Me.btnClientName.Text = "اسم العميل"
        Me.btnClientName.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel4.Controls.Add(Me.dgMobiles)
        Me.FlowLayoutPanel4.Controls.Add(Me.Label5)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblClientsNum)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 102)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(748, 85)
        Me.FlowLayoutPanel4.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(397, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(37, 18)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "العدد :"
        '
        'lblClientsNum
        '
        Me.lblClientsNum.AutoSize = True
        Me.lblClientsNum.Location = New System.Drawing.Point(378, 0)
        Me.lblClientsNum.Name = "lblClientsNum"
        Me.lblClientsNum.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblClientsNum.Size = New System.Drawing.Size(13, 18)
        Me.lblClientsNum.TabIndex = 13
        Me.lblClientsNum.Text = "0"
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.btnPreparing)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 61)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(748, 41)
        Me.FlowLayoutPanel3.TabIndex = 1
        '
        'btnPreparing
        '
        Me.btnPreparing.Location = New System.Drawing.Point(627, 3)
        Me.btnPreparing.Name = "btnPreparing"
        Me.btnPreparing.Size = New System.Drawing.Size(118, 32)
        Me.btnPreparing.TabIndex = 2
        Me.btnPreparing.Text = "تجهيز"
        Me.btnPreparing.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmbProducts)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmbStatus)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(748, 45)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(691, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(54, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "المنتجات :"
        '
        'cmbProducts
        '
        Me.cmbProducts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProducts.FormattingEnabled = True
        Me.cmbProducts.Location = New System.Drawing.Point(440, 13)
        Me.cmbProducts.Name = "cmbProducts"
        Me.cmbProducts.Size = New System.Drawing.Size(245, 21)
        Me.cmbProducts.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(390, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(44, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "الحالة :"
        '
        'cmbStatus
        '
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatus.FormattingEnabled = True
        Me.cmbStatus.Location = New System.Drawing.Point(296, 13)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(88, 21)
        Me.cmbStatus.TabIndex = 1
        '
        'dgMobiles
        '
        Me.dgMobiles.AllowUserToAddRows = False
        Me.dgMobiles.AllowUserToDeleteRows = False
        Me.dgMobiles.AllowUserToOrderColumns = True
        Me.dgMobiles.AllowUserToResizeColumns = False
        Me.dgMobiles.AllowUserToResizeRows = False
        Me.dgMobiles.BackgroundColor = System.Drawing.Color.White
        Me.dgMobiles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgMobiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMobiles.ColumnHeadersVisible = False
        Me.dgMobiles.GridColor = System.Drawing.Color.White
        Me.dgMobiles.Location = New System.Drawing.Point(440, 3)
        Me.dgMobiles.Name = "dgMobiles"
        Me.dgMobiles.RowHeadersVisible = False
        Me.dgMobiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMobiles.Size = New System.Drawing.Size(305, 67)
        Me.dgMobiles.TabIndex = 16
        '
        'ucProcedures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.prog)
        Me.Name = "ucProcedures"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(754, 498)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.dgMobiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnForAll As System.Windows.Forms.Button
    Friend WithEvents prog As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProducts As System.Windows.Forms.ComboBox
    Friend WithEvents btnPreparing As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSmsSender As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSmsBody As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnSendSms As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblClientsNum As System.Windows.Forms.Label
    Friend WithEvents btnClientName As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblChrCount As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblMsgCount As System.Windows.Forms.Label
    Friend WithEvents dgMobiles As System.Windows.Forms.DataGridView

End Class
