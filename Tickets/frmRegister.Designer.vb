<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegister))
        Me.txtSerial1 = New System.Windows.Forms.TextBox
        Me.txtSerial2 = New System.Windows.Forms.TextBox
        Me.txtSerial3 = New System.Windows.Forms.TextBox
        Me.txtSerial4 = New System.Windows.Forms.TextBox
        Me.txtSerial5 = New System.Windows.Forms.TextBox
        Me.txtSerial6 = New System.Windows.Forms.TextBox
        Me.txtSerial7 = New System.Windows.Forms.TextBox
        Me.txtSerial8 = New System.Windows.Forms.TextBox
        Me.txtSerial9 = New System.Windows.Forms.TextBox
        Me.txtSerial10 = New System.Windows.Forms.TextBox
        Me.txtSerial11 = New System.Windows.Forms.TextBox
        Me.txtSerial12 = New System.Windows.Forms.TextBox
        Me.txtKey1 = New System.Windows.Forms.TextBox
        Me.txtKey2 = New System.Windows.Forms.TextBox
        Me.txtKey3 = New System.Windows.Forms.TextBox
        Me.txtKey4 = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblProgName = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLink = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtModemSerial = New System.Windows.Forms.TextBox
        Me.LabelX1 = New System.Windows.Forms.Label
        Me.LabelX2 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSerial1
        '
        Me.txtSerial1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial1.Location = New System.Drawing.Point(126, 317)
        Me.txtSerial1.Name = "txtSerial1"
        Me.txtSerial1.ReadOnly = True
        Me.txtSerial1.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial1.TabIndex = 3
        Me.txtSerial1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial2
        '
        Me.txtSerial2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial2.Location = New System.Drawing.Point(149, 317)
        Me.txtSerial2.Name = "txtSerial2"
        Me.txtSerial2.ReadOnly = True
        Me.txtSerial2.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial2.TabIndex = 4
        Me.txtSerial2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial3
        '
        Me.txtSerial3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial3.Location = New System.Drawing.Point(172, 317)
        Me.txtSerial3.Name = "txtSerial3"
        Me.txtSerial3.ReadOnly = True
        Me.txtSerial3.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial3.TabIndex = 5
        Me.txtSerial3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial4
        '
        Me.txtSerial4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial4.Location = New System.Drawing.Point(195, 317)
        Me.txtSerial4.Name = "txtSerial4"
        Me.txtSerial4.ReadOnly = True
        Me.txtSerial4.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial4.TabIndex = 6
        Me.txtSerial4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial5
        '
        Me.txtSerial5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial5.Location = New System.Drawing.Point(218, 317)
        Me.txtSerial5.Name = "txtSerial5"
        Me.txtSerial5.ReadOnly = True
        Me.txtSerial5.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial5.TabIndex = 7
        Me.txtSerial5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial6
        '
        Me.txtSerial6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial6.Location = New System.Drawing.Point(241, 317)
        Me.txtSerial6.Name = "txtSerial6"
        Me.txtSerial6.ReadOnly = True
        Me.txtSerial6.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial6.TabIndex = 8
        Me.txtSerial6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial7
        '
        Me.txtSerial7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial7.Location = New System.Drawing.Point(264, 317)
        Me.txtSerial7.Name = "txtSerial7"
        Me.txtSerial7.ReadOnly = True
        Me.txtSerial7.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial7.TabIndex = 9
        Me.txtSerial7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial8
        '
        Me.txtSerial8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial8.Location = New System.Drawing.Point(287, 317)
        Me.txtSerial8.Name = "txtSerial8"
        Me.txtSerial8.ReadOnly = True
        Me.txtSerial8.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial8.TabIndex = 10
        Me.txtSerial8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial9
        '
        Me.txtSerial9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial9.Location = New System.Drawing.Point(310, 317)
        Me.txtSerial9.Name = "txtSerial9"
        Me.txtSerial9.ReadOnly = True
        Me.txtSerial9.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial9.TabIndex = 11
        Me.txtSerial9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial10
        '
        Me.txtSerial10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial10.Location = New System.Drawing.Point(333, 317)
        Me.txtSerial10.Name = "txtSerial10"
        Me.txtSerial10.ReadOnly = True
        Me.txtSerial10.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial10.TabIndex = 12
        Me.txtSerial10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial11
        '
        Me.txtSerial11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial11.Location = New System.Drawing.Point(356, 317)
        Me.txtSerial11.Name = "txtSerial11"
        Me.txtSerial11.ReadOnly = True
        Me.txtSerial11.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial11.TabIndex = 13
        Me.txtSerial11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial12
        '
        Me.txtSerial12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial12.Location = New System.Drawing.Point(379, 317)
        Me.txtSerial12.Name = "txtSerial12"
        Me.txtSerial12.ReadOnly = True
        Me.txtSerial12.Size = New System.Drawing.Size(23, 23)
        Me.txtSerial12.TabIndex = 14
        Me.txtSerial12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey1
        '
        Me.txtKey1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey1.Location = New System.Drawing.Point(188, 370)
        Me.txtKey1.MaxLength = 4
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.Size = New System.Drawing.Size(38, 23)
        Me.txtKey1.TabIndex = 15
        Me.txtKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey2
        '
        Me.txtKey2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey2.Location = New System.Drawing.Point(226, 370)
        Me.txtKey2.MaxLength = 4
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.Size = New System.Drawing.Size(38, 23)
        Me.txtKey2.TabIndex = 16
        Me.txtKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey3
        '
        Me.txtKey3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey3.Location = New System.Drawing.Point(264, 370)
        Me.txtKey3.MaxLength = 4
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.Size = New System.Drawing.Size(38, 23)
        Me.txtKey3.TabIndex = 17
        Me.txtKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey4
        '
        Me.txtKey4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey4.Location = New System.Drawing.Point(302, 370)
        Me.txtKey4.MaxLength = 4
        Me.txtKey4.Name = "txtKey4"
        Me.txtKey4.Size = New System.Drawing.Size(38, 23)
        Me.txtKey4.TabIndex = 18
        Me.txtKey4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(274, 415)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 32)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "موافق"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(134, 415)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 32)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "الغاء"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.slogan
        Me.PictureBox1.Location = New System.Drawing.Point(366, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(151, 214)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'lblProgName
        '
        Me.lblProgName.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgName.Location = New System.Drawing.Point(12, 17)
        Me.lblProgName.Name = "lblProgName"
        Me.lblProgName.Size = New System.Drawing.Size(344, 45)
        Me.lblProgName.TabIndex = 25
        Me.lblProgName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(344, 51)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "شركة المثال للبرمجيات" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "555-0100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLink
        '
        Me.lblLink.AutoSize = True
        Me.lblLink.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink.Location = New System.Drawing.Point(129, 213)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(119, 16)
        Me.lblLink.TabIndex = 23
        Me.lblLink.TabStop = True
        Me.lblLink.Text = "www.vendor.example"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(344, 49)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "الإصدار" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0.1 Beta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtModemSerial
        '
        Me.txtModemSerial.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModemSerial.Location = New System.Drawing.Point(126, 252)
        Me.txtModemSerial.Name = "txtModemSerial"
        Me.txtModemSerial.ReadOnly = True
        Me.txtModemSerial.Size = New System.Drawing.Size(276, 23)
        Me.txtModemSerial.TabIndex = 26
        Me.txtModemSerial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(53, 284)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(464, 16)
        Me.LabelX1.TabIndex = 27
        Me.LabelX1.Text = "للحصول على مفتاح البرنامج قم بإرسال رقم السيريال التالي إلى شركة المثال للبرمجيات :"
        '
        'LabelX2
        '
        Me.LabelX2.Location = New System.Drawing.Point(53, 346)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(464, 16)
        Me.LabelX2.TabIndex = 28
        Me.LabelX2.Text = "أدخل مفتاح المنتج هنا:"
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 459)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.txtModemSerial)
        Me.Controls.Add(Me.lblProgName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLink)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtKey4)
        Me.Controls.Add(Me.txtKey3)
        Me.Controls.Add(Me.txtKey2)
        Me.Controls.Add(Me.txtKey1)
        Me.Controls.Add(Me.txtSerial12)
        Me.Controls.Add(Me.txtSerial11)
        Me.Controls.Add(Me.txtSerial10)
        Me.Controls.Add(Me.txtSerial9)
        Me.Controls.Add(Me.txtSerial8)
        Me.Controls.Add(Me.txtSerial7)
        Me.Controls.Add(Me.txtSerial6)
        Me.Controls.Add(Me.txtSerial5)
        Me.Controls.Add(Me.txtSerial4)
        Me.Controls.Add(Me.txtSerial3)
        Me.Controls.Add(Me.txtSerial2)
        Me.Controls.Add(Me.txtSerial1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegister"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "تفعيل البرنامج"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSerial1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial6 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial7 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial8 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial9 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial10 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial11 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerial12 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey4 As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblProgName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLink As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtModemSerial As System.Windows.Forms.TextBox
    Friend WithEvents LabelX1 As System.Windows.Forms.Label
    Friend WithEvents LabelX2 As System.Windows.Forms.Label
End Class
