<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
        Me.lblMsg = New System.Windows.Forms.Label
        Me.opTrial30 = New System.Windows.Forms.RadioButton
        Me.opRegister = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(12, 9)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(360, 40)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "هذه النسخة غير مسجلة، اختر طريقة الاستخدام"
        '
        'opTrial30
        '
        Me.opTrial30.Checked = True
        Me.opTrial30.Location = New System.Drawing.Point(12, 55)
        Me.opTrial30.Name = "opTrial30"
        Me.opTrial30.Size = New System.Drawing.Size(360, 24)
        Me.opTrial30.TabIndex = 1
        Me.opTrial30.TabStop = True
        Me.opTrial30.Text = "استخدام النسخة التجريبية لمدة 30 يوم"
        Me.opTrial30.UseVisualStyleBackColor = True
        '
        'opRegister
        '
        Me.opRegister.Location = New System.Drawing.Point(12, 85)
        Me.opRegister.Name = "opRegister"
        Me.opRegister.Size = New System.Drawing.Size(360, 24)
        Me.opRegister.TabIndex = 2
        Me.opRegister.Text = "تسجيل النسخة بمفتاح المنتج من شاشة الإعدادات"
        Me.opRegister.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 125)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "موافق"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmLicense
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 165)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.opRegister)
        Me.Controls.Add(Me.opTrial30)
        Me.Controls.Add(Me.lblMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicense"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "تذاكر SMS - الترخيص"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents opTrial30 As System.Windows.Forms.RadioButton
    Friend WithEvents opRegister As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
