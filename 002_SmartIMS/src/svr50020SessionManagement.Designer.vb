<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class svr50020SessionManagement
    Inherits SmartIMS.smartScreenBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSession = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnKickUser = New DevExpress.XtraEditors.SimpleButton()
        Me.btnWarnShutdown = New DevExpress.XtraEditors.SimpleButton()
        Me.txtShutdownReason = New DevExpress.XtraEditors.MemoExEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtShutdownInMinutes = New DevExpress.XtraEditors.SpinEdit()
        CType(Me.lstSession, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShutdownReason.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShutdownInMinutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstSession
        '
        Me.lstSession.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSession.Location = New System.Drawing.Point(45, 84)
        Me.lstSession.Name = "lstSession"
        Me.lstSession.Size = New System.Drawing.Size(557, 375)
        Me.lstSession.TabIndex = 0
        '
        'btnKickUser
        '
        Me.btnKickUser.Location = New System.Drawing.Point(45, 25)
        Me.btnKickUser.Name = "btnKickUser"
        Me.btnKickUser.Size = New System.Drawing.Size(106, 53)
        Me.btnKickUser.TabIndex = 1
        Me.btnKickUser.Text = "Kick User"
        Me.btnKickUser.Visible = False
        '
        'btnWarnShutdown
        '
        Me.btnWarnShutdown.Location = New System.Drawing.Point(177, 25)
        Me.btnWarnShutdown.Name = "btnWarnShutdown"
        Me.btnWarnShutdown.Size = New System.Drawing.Size(106, 53)
        Me.btnWarnShutdown.TabIndex = 2
        Me.btnWarnShutdown.Text = "Warn Shutdown"
        Me.btnWarnShutdown.Visible = False
        '
        'txtShutdownReason
        '
        Me.txtShutdownReason.EditValue = "Server is going to perform upgrading. (8:30am to 6:30pm)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please save your works. Thank you!"
        Me.txtShutdownReason.Location = New System.Drawing.Point(305, 58)
        Me.txtShutdownReason.Name = "txtShutdownReason"
        Me.txtShutdownReason.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.txtShutdownReason.Size = New System.Drawing.Size(297, 20)
        Me.txtShutdownReason.TabIndex = 3
        Me.txtShutdownReason.Visible = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(305, 39)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(116, 13)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "Input Shutdown Reason"
        Me.LabelControl1.Visible = False
        '
        'txtShutdownInMinutes
        '
        Me.txtShutdownInMinutes.EditValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.txtShutdownInMinutes.Location = New System.Drawing.Point(502, 32)
        Me.txtShutdownInMinutes.Name = "txtShutdownInMinutes"
        Me.txtShutdownInMinutes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtShutdownInMinutes.Properties.MaxValue = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.txtShutdownInMinutes.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtShutdownInMinutes.Size = New System.Drawing.Size(100, 20)
        Me.txtShutdownInMinutes.TabIndex = 5
        Me.txtShutdownInMinutes.Visible = False
        '
        'svr50020SessionManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(642, 499)
        Me.Controls.Add(Me.txtShutdownInMinutes)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.txtShutdownReason)
        Me.Controls.Add(Me.btnWarnShutdown)
        Me.Controls.Add(Me.btnKickUser)
        Me.Controls.Add(Me.lstSession)
        Me.Name = "svr50020SessionManagement"
        Me.SmartObjectID = "svr50020SessionManagement"
        Me.Text = "Session Management"
        CType(Me.lstSession, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShutdownReason.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShutdownInMinutes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKickUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnWarnShutdown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtShutdownReason As DevExpress.XtraEditors.MemoExEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtShutdownInMinutes As DevExpress.XtraEditors.SpinEdit
    Public WithEvents lstSession As DevExpress.XtraEditors.ListBoxControl
End Class
