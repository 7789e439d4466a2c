' Builds small command icons at runtime from a command name and pixel size. Each icon's vector
' shapes are drawn on a 32-unit grid that is scaled to the requested size. The name first picks an
' accent colour by substring, and then an exact match picks the shapes. Names that match no case
' get a generic two-arrow circular icon.
Imports System.Drawing.Drawing2D

Module ServerCommandIcons
  ''' <summary>
  ''' The name must not be Nothing, because Contains would throw, and size must be positive, because
  ''' the Bitmap constructor throws on zero. The caller owns the returned bitmap and must dispose
  ''' it.
  ''' </summary>
  Friend Function Create(name As String, size As Integer) As Image
    Dim image As New Bitmap(size, size)
    Dim accent = Color.FromArgb(37, 99, 235)
    ' These checks run in order, so a later match overrides an earlier one and blue is the
    ' default. For example, "btnDatabaseRestore" ends up purple, "biRestartApplication" ends up
    ' amber and "biDeactivateLicense" ends up red.
    If name.Contains("Stop") OrElse name.Contains("Deactivate") Then accent = Color.FromArgb(220, 38, 38)
    If name.Contains("Start") Then accent = Color.FromArgb(37, 99, 235)
    If name.Contains("Database") Then accent = Color.FromArgb(124, 58, 237)
    If name.Contains("Restart") OrElse name.Contains("Updates") Then accent = Color.FromArgb(217, 119, 6)
    If name.Contains("Deactivate") Then accent = Color.FromArgb(220, 38, 38)

    Using g = Graphics.FromImage(image)
      ' The fill brush uses alpha 28 of 255, so filled areas are a faint tint of the accent, while
      ' the outlines and dots use the full colour.
      Using pen As New Pen(accent, 1.8F), fill As New SolidBrush(Color.FromArgb(28, accent)), solid As New SolidBrush(accent)
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' All coordinates below assume a 32x32 grid. For a size of 16 the scale is 0.5, so the
        ' point (16, 3) lands at (8, 1.5), and the 1.8 pen width shrinks to match.
        g.ScaleTransform(size / 32.0F, size / 32.0F)
        pen.StartCap = LineCap.Round
        pen.EndCap = LineCap.Round
        pen.LineJoin = LineJoin.Round

        ' This is an exact, case-sensitive match on the whole name, unlike the substring checks
        ' used for the colour.
        Select Case name
          Case "biLicense"
            g.DrawEllipse(pen, 15, 3, 12, 12)
            g.DrawEllipse(pen, 19, 7, 4, 4)
            g.DrawLines(pen, New PointF() {New PointF(17, 14), New PointF(4, 27), New PointF(4, 30), New PointF(9, 30), New PointF(9, 26), New PointF(13, 26), New PointF(13, 22), New PointF(20, 15)})
          Case "biCheckLicenseInformation"
            g.DrawRectangle(pen, 7, 3, 18, 26)
            g.DrawLine(pen, 11, 9, 21, 9)
            g.DrawLine(pen, 11, 14, 21, 14)
            g.DrawLine(pen, 11, 19, 18, 19)
          Case "biDownloadLicense"
            g.DrawLine(pen, 16, 3, 16, 22)
            g.DrawLines(pen, New PointF() {New PointF(9, 15), New PointF(16, 22), New PointF(23, 15)})
            g.DrawLines(pen, New PointF() {New PointF(5, 23), New PointF(5, 29), New PointF(27, 29), New PointF(27, 23)})
          Case "biConnectionStart"
            g.FillPolygon(fill, New PointF() {New PointF(8, 4), New PointF(27, 16), New PointF(8, 28)})
            g.DrawPolygon(pen, New PointF() {New PointF(8, 4), New PointF(27, 16), New PointF(8, 28)})
          Case "biConnectionStop"
            g.DrawRectangle(pen, 5, 5, 22, 22)
          Case "biRestartApplication"
            ' The arc sweeps 290 degrees starting at 45, which leaves an opening at the upper
            ' right where the arrowhead sits.
            g.DrawArc(pen, 5, 5, 22, 22, 45, 290)
            g.DrawLines(pen, New PointF() {New PointF(22, 3), New PointF(28, 8), New PointF(21, 10)})
          Case "biClose"
            g.FillRectangle(fill, 4, 4, 24, 18)
            g.DrawRectangle(pen, 4, 4, 24, 18)
            g.DrawLine(pen, 4, 9, 28, 9)
            g.DrawLine(pen, 16, 15, 16, 29)
            g.DrawLines(pen, New PointF() {New PointF(11, 24), New PointF(16, 29), New PointF(21, 24)})
          Case "biSetupConnection"
            For i = 0 To 2
              ' This draws three slider tracks at x = 7, 16 and 25. Only the middle knob sits
              ' lower, at y = 20, while the other two sit at y = 12.
              Dim x As Single = 7 + i * 9, knob As Single = If(i = 1, 20, 12)
              g.DrawLine(pen, x, 4.0F, x, 28.0F)
              g.FillEllipse(solid, x - 3.0F, knob - 3.0F, 6.0F, 6.0F)
            Next
          Case "btnSocketNew"
            g.FillRectangle(fill, 4, 4, 22, 18)
            g.DrawRectangle(pen, 4, 4, 22, 8)
            g.DrawRectangle(pen, 4, 14, 22, 8)
            g.FillEllipse(solid, 7, 7, 2, 2)
            g.FillEllipse(solid, 7, 17, 2, 2)
            If name = "biConnectionStart" Then
              g.FillPolygon(solid, New PointF() {New PointF(21, 21), New PointF(21, 30), New PointF(29, 25.5F)})
            ElseIf name = "biConnectionStop" Then
              g.FillRectangle(solid, 21, 22, 8, 8)
            ElseIf name = "biRestartApplication" Then
              g.DrawArc(pen, 18, 18, 12, 12, 45, 285)
              g.FillPolygon(solid, New PointF() {New PointF(26, 17), New PointF(31, 18), New PointF(28, 23)})
            Else
              DrawPlus(g, pen)
            End If
          Case "biDeactivateLicense"
            g.FillRectangle(fill, 6, 3, 19, 25)
            g.DrawRectangle(pen, 6, 3, 19, 25)
            g.DrawLine(pen, 10, 9, 21, 9)
            g.DrawLine(pen, 10, 14, 18, 14)
            g.FillEllipse(fill, 18, 18, 12, 12)
            g.DrawEllipse(pen, 18, 18, 12, 12)
            If name = "biDeactivateLicense" Then
              g.DrawLine(pen, 21, 21, 27, 27)
              g.DrawLine(pen, 21, 27, 27, 21)
            ElseIf name = "biDownloadLicense" Then
              g.DrawLine(pen, 24, 20, 24, 27)
              g.DrawLines(pen, New PointF() {New PointF(21, 24), New PointF(24, 27), New PointF(27, 24)})
            ElseIf name = "biCheckLicenseInformation" Then
              g.FillEllipse(solid, 23, 21, 2, 2)
              g.DrawLine(pen, 24, 24, 24, 27)
            Else
              g.DrawLines(pen, New PointF() {New PointF(21, 24), New PointF(23, 26), New PointF(27, 22)})
            End If
          Case "btnDatabaseNew", "btnDatabaseBackup", "btnDatabaseRestore"
            g.FillRectangle(fill, 5, 7, 20, 16)
            g.DrawEllipse(pen, 5, 4, 20, 6)
            g.DrawLine(pen, 5, 7, 5, 24)
            g.DrawLine(pen, 25, 7, 25, 24)
            g.DrawArc(pen, 5, 13, 20, 6, 0, 180)
            g.DrawArc(pen, 5, 21, 20, 6, 0, 180)
            If name = "btnDatabaseNew" Then
              DrawPlus(g, pen)
            Else
              ' For "btnDatabaseBackup", direction is -1 and arrowY is 18, giving points (25,21),
              ' (28,18), (31,21), an upward arrowhead on the 18–30 shaft. For the restore icon,
              ' direction is 1 and arrowY is 30, giving (25,27), (28,30), (31,27), which points
              ' down.
              Dim direction As Single = If(name = "btnDatabaseBackup", -1, 1)
              g.DrawLine(pen, 28, 18, 28, 30)
              Dim arrowY As Single = If(direction < 0, 18, 30)
              g.DrawLines(pen, New PointF() {New PointF(25, arrowY - direction * 3), New PointF(28, arrowY), New PointF(31, arrowY - direction * 3)})
            End If
          Case "btnSocketAddDesktopShortcut"
            g.DrawRectangle(pen, 4, 5, 24, 17)
            g.DrawLine(pen, 16, 22, 16, 27)
            g.DrawLine(pen, 10, 27, 22, 27)
            g.DrawLines(pen, New PointF() {New PointF(8, 17), New PointF(13, 12), New PointF(20, 12)})
            g.DrawLines(pen, New PointF() {New PointF(16, 8), New PointF(20, 12), New PointF(16, 16)})
          Case Else
            ' This covers any name not listed above, including names that only affected the
            ' colour, such as ones containing "Updates".
            g.DrawArc(pen, 6, 5, 20, 20, 190, 150)
            g.DrawArc(pen, 6, 7, 20, 20, 10, 150)
            g.DrawLines(pen, New PointF() {New PointF(23, 4), New PointF(27, 9), New PointF(21, 10)})
            g.DrawLines(pen, New PointF() {New PointF(9, 28), New PointF(5, 23), New PointF(11, 22)})
        End Select
      End Using
    End Using

    Return image
  End Function

  ''' <summary>
  ''' This draws a 10-unit plus centred at (25,25) in the lower-right corner. It relies on the
  ''' caller's scale transform already being set, so it stays on the 32-unit grid.
  ''' </summary>
  Private Sub DrawPlus(graphics As Graphics, pen As Pen)
    graphics.DrawLine(pen, 25, 20, 25, 30)
    graphics.DrawLine(pen, 20, 25, 30, 25)
  End Sub
End Module
