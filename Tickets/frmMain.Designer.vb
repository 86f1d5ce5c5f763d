<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel
        Me.btnInbox = New System.Windows.Forms.Button
        Me.btnOutBox = New System.Windows.Forms.Button
        Me.btnSent = New System.Windows.Forms.Button
        Me.btnClasses = New System.Windows.Forms.Button
        Me.btnProcedures = New System.Windows.Forms.Button
        Me.btnSettings = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.lblNotReg = New System.Windows.Forms.Label
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.tmrReg = New System.Windows.Forms.Timer(Me.components)
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlButtons.Location = New System.Drawing.Point(754, 0)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(130, 528)
        Me.pnlButtons.TabIndex = 0
        Me.pnlButtons.Controls.Add(Me.btnInbox)
        Me.pnlButtons.Controls.Add(Me.btnOutBox)
        Me.pnlButtons.Controls.Add(Me.btnSent)
        Me.pnlButtons.Controls.Add(Me.btnClasses)
        Me.pnlButtons.Controls.Add(Me.btnProcedures)
        Me.pnlButtons.Controls.Add(Me.btnSettings)
        Me.pnlButtons.Controls.Add(Me.btnAbout)
        Me.pnlButtons.Controls.Add(Me.btnExit)
        Me.pnlButtons.Controls.Add(Me.lblNotReg)
        '
        'btnInbox
        '
        Me.btnInbox.Name = "btnInbox"
        Me.btnInbox.Size = New System.Drawing.Size(120, 40)
        Me.btnInbox.TabIndex = 0
        Me.btnInbox.Text = "الرسائل الواردة"
        Me.btnInbox.UseVisualStyleBackColor = True
        '
        'btnOutBox
        '
        Me.btnOutBox.Name = "btnOutBox"
        Me.btnOutBox.Size = New System.Drawing.Size(120, 40)
        Me.btnOutBox.TabIndex = 1
        Me.btnOutBox.Text = "الرسائل الصادرة"
        Me.btnOutBox.UseVisualStyleBackColor = True
        '
        'btnSent
        '
        Me.btnSent.Name = "btnSent"
        Me.btnSent.Size = New System.Drawing.Size(120, 40)
        Me.btnSent.TabIndex = 2
        Me.btnSent.Text = "الرسائل المرسلة"
        Me.btnSent.UseVisualStyleBackColor = True
        '
        'btnClasses
        '
        Me.btnClasses.Name = "btnClasses"
        Me.btnClasses.Size = New System.Drawing.Size(120, 40)
        Me.btnClasses.TabIndex = 3
        Me.btnClasses.Text = "الأقسام"
        Me.btnClasses.UseVisualStyleBackColor = True
        '
        'btnProcedures
        '
        Me.btnProcedures.Name = "btnProcedures"
        Me.btnProcedures.Size = New System.Drawing.Size(120, 40)
        Me.btnProcedures.TabIndex = 4
        Me.btnProcedures.Text = "الإجراءات"
        Me.btnProcedures.UseVisualStyleBackColor = True
        '
        'btnSettings
        '
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(120, 40)
        Me.btnSettings.TabIndex = 5
        Me.btnSettings.Text = "الإعدادات"
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(120, 40)
        Me.btnAbout.TabIndex = 6
        Me.btnAbout.Text = "حول البرنامج"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(120, 40)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "خروج"
        Me.btnExit.Image = My.Resources.Resources._Exit
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblNotReg
        '
        Me.lblNotReg.ForeColor = System.Drawing.Color.Red
        Me.lblNotReg.Name = "lblNotReg"
        Me.lblNotReg.Size = New System.Drawing.Size(120, 40)
        Me.lblNotReg.TabIndex = 8
        Me.lblNotReg.Text = "النسخة غير مسجلة"
        Me.lblNotReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(754, 528)
        Me.pnlMain.TabIndex = 1
        '
        'tmrReg
        '
        Me.tmrReg.Interval = 700
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 528)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "تذاكر SMS"
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnInbox As System.Windows.Forms.Button
    Friend WithEvents btnOutBox As System.Windows.Forms.Button
    Friend WithEvents btnSent As System.Windows.Forms.Button
    Friend WithEvents btnClasses As System.Windows.Forms.Button
    Friend WithEvents btnProcedures As System.Windows.Forms.Button
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblNotReg As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents tmrReg As System.Windows.Forms.Timer
End Class
