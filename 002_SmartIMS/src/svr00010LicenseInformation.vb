Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Ribbon

''' <summary>
''' Dialog that shows license details in a SmartCoverInfo control, above a footer that holds a
''' single Close button.
''' </summary>
Public Class svr00010LicenseInformation

    Public Sub New()
        InitializeComponent()

        Me.Font = New System.Drawing.Font("Segoe UI", 9)
        ' The font is set before the current scale dimensions are taken, so scaling is based on
        ' the new font.
        Me.AutoScaleDimensions = Me.CurrentAutoScaleDimensions
        Me.Text = "License Details"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New System.Drawing.Size(632, 492)
        ' SizeFromClientSize adds the border and title bar to a 600 by 450 client area to give the
        ' minimum window size.
        Me.MinimumSize = Me.SizeFromClientSize(New System.Drawing.Size(600, 450))

        Dim Footer As New System.Windows.Forms.Panel
        Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Footer.Height = 44
        Footer.Padding = New System.Windows.Forms.Padding(12, 6, 12, 8)
        Footer.Tag = "WindowSurface"

        Dim CloseBtn As New DevExpress.XtraEditors.SimpleButton
        CloseBtn.Text = "Close"
        CloseBtn.Dock = System.Windows.Forms.DockStyle.Right
        CloseBtn.Width = 90
        ' Close returns DialogResult.Cancel, and as CancelButton it also answers the Escape key.
        CloseBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        CloseBtn.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(148, Byte), Integer))
        CloseBtn.Appearance.ForeColor = System.Drawing.Color.White
        CloseBtn.Appearance.Options.UseBackColor = True
        CloseBtn.Appearance.Options.UseForeColor = True
        Footer.Controls.Add(CloseBtn)
        Me.Controls.Add(Footer)

        Me.CancelButton = CloseBtn

    End Sub

    ''' <summary>
    ''' The content is added at load, after ServerPresentation.FitDialog has handled the form.
    ''' </summary>
    Private Sub svr00010LicenseInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerPresentation.FitDialog(Me)

        Dim CoverInfo As New SmartCoverInfo
        CoverInfo.Dock = Windows.Forms.DockStyle.Fill
        Me.Controls.Add(CoverInfo)
        ' Bringing it to the front makes it dock last, so the Fill control takes only the space
        ' left above the bottom-docked footer.
        CoverInfo.BringToFront()

    End Sub

End Class
