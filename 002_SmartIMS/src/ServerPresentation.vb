' Builds reusable server UI pieces: a panel with a rounded border, a pill-shaped status badge that
' draws its own mark and text, and shared helpers for dialog sizing, labels, equal-width tables
' and captioned fields. Detach searches a DevExpress LayoutControl's group tree for the item
' hosting a control, removes and disposes that item, and restyles the control to fill a table
' cell. Field can then place that control under a caption. SmartIcon returns a copy of an embedded
' PNG, or Nothing when the resource is absent.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout


Friend Class ServerCard
    Inherits System.Windows.Forms.Panel
    
    Public Sub New()
        MyBase.New
        Me.DoubleBuffered = true
        Me.BackColor = ServerUiStyle.SurfaceColor
        Me.Padding = New Padding(12)
        Me.Margin = Padding.Empty
    End Sub
    
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The corner arcs are 8 px across, so smaller panels skip the border rather than draw
        ' overlapping arcs.
        If ((Me.Width < 8)  _
                    OrElse (Me.Height < 8)) Then
            Return
        End If
        Using path As GraphicsPath = New GraphicsPath(),borderPen As Pen = New Pen(Color.FromArgb(204, 216, 230))
            ' Width and height are reduced by 1 so the right and bottom edges of the pen stroke
            ' stay inside the client area.
            Dim frame As Rectangle = New Rectangle(0, 0, (Me.Width - 1), (Me.Height - 1))
            ' The four corner arcs run clockwise from top-left, and AddArc joins them with the
            ' straight edges.
            path.AddArc(frame.Left, frame.Top, 8, 8, 180, 90)
            path.AddArc((frame.Right - 8), frame.Top, 8, 8, 270, 90)
            path.AddArc((frame.Right - 8), (frame.Bottom - 8), 8, 8, 0, 90)
            path.AddArc(frame.Left, (frame.Bottom - 8), 8, 8, 90, 90)
            path.CloseFigure
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.DrawPath(borderPen, path)
        End Using
    End Sub
End Class

Friend Class ServerStatusBadge
    Inherits System.Windows.Forms.Label
    
    ''' <summary>
    ''' A new badge starts in the positive (green) style until the caller sets otherwise.
    ''' </summary>
    Private _IsPositive As Boolean = true
    
    Friend Property IsPositive() As Boolean
        Get
            Return Me._IsPositive
        End Get
        Set
            Me._IsPositive = value
        End Set
    End Property
    
    Public Sub New()
        MyBase.New
        Me.DoubleBuffered = true
        Me.BackColor = Color.Transparent
        Me.Tag = "LicenseStatus"
        Me.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
    End Sub
    
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' MyBase.OnPaint is never called, so the Label's own text painting is replaced by the
        ' TextRenderer call below.
        If ((Me.Width < 16)  _
                    OrElse (Me.Height < 12)) Then
            Return
        End If
        ' The pill is the font height plus 10, capped at the control height minus 2, and centered
        ' vertically. For example, Height 30 and font height 16 give min(28, 26) = 26, so badgeTop
        ' = 2.
        Dim clipHeight As Integer = Math.Min((Me.Height - 2), (Me.Font.Height + 10))
        Dim badgeTop As Integer = ((Me.Height - clipHeight) \ 2)
        ' Each end cap is a circle one pixel narrower than the pill height, which gives
        ' semicircular ends.
        Dim clipWidth As Integer = (clipHeight - 1)
        Dim textColor As Color = If(Me.IsPositive, Color.FromArgb(0, 125, 83), Color.FromArgb(165, 90, 12))
        Using path As GraphicsPath = New GraphicsPath(),fill As SolidBrush = New SolidBrush(If(Me.IsPositive, Color.FromArgb(222, 245, 234), Color.FromArgb(255, 242, 220))),textBrush As SolidBrush = New SolidBrush(textColor),check As Pen = New Pen(Color.White, 1.6F)
            ' The left half-circle sweeps from 90° to 270° and the right one from 270° through
            ' 90°. CloseFigure then joins them into one pill shape.
            path.AddArc(0, badgeTop, clipWidth, clipWidth, 90, 180)
            path.AddArc(((Me.Width - clipWidth) _
                            - 1), badgeTop, clipWidth, clipWidth, 270, 180)
            path.CloseFigure
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.FillPath(fill, path)
            Dim markY As Integer = (badgeTop + (clipHeight \ 2))
            ' Positive badges get a 14 px filled circle with a white check, and others get a 6 px
            ' dot. Both are centered on the pill's middle line.
            If Me.IsPositive Then
                e.Graphics.FillEllipse(textBrush, 8, (markY - 7), 14, 14)
                e.Graphics.DrawLines(check, New Point() {New Point(11, markY), New Point(14, (markY + 3)), New Point(19, (markY - 3))})
            Else
                e.Graphics.FillEllipse(textBrush, 12, (markY - 3), 6, 6)
            End If
            ' The text starts at x = 26, past the mark, and leaves a 4 px right margin.
            ' EndEllipsis truncates text that is too long.
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, New Rectangle(26, badgeTop, (Me.Width - 30), clipHeight), textColor, (TextFormatFlags.VerticalCenter  _
                            Or TextFormatFlags.EndEllipsis))
        End Using
    End Sub
End Class

Friend NotInheritable Class ServerPresentation
    
    Friend Shared Sub FitDialog(ByVal form As Form)
        ' Measures against the owner's screen when there is an owner, otherwise against the form's
        ' own screen.
        Dim area As Rectangle = Screen.FromControl(If((form.Owner Is Nothing),  _
                        CType(form,Control), form.Owner)).WorkingArea
        Dim maxWidth As Integer = (area.Width - 24)
        Dim maxHeight As Integer = (area.Height - 24)
        ' Owned dialogs are also capped at the owner's size minus 24, so they never outgrow their
        ' parent.
        If (Not (form.Owner) Is Nothing) Then
            maxWidth = Math.Min(maxWidth, (form.Owner.Width - 24))
            maxHeight = Math.Min(maxHeight, (form.Owner.Height - 24))
        End If
        ' MinimumSize is lowered first, because Windows Forms would otherwise clamp the new Size
        ' back up to the old minimum.
        form.MinimumSize = New Size(Math.Min(form.MinimumSize.Width, maxWidth), Math.Min(form.MinimumSize.Height, maxHeight))
        form.Size = New Size(Math.Min(form.Width, maxWidth), Math.Min(form.Height, maxHeight))
    End Sub
    
    Friend Shared Function Label(ByVal text As String, Optional ByVal heading As Boolean = false) As Label
        Return New Label() With {
            .Text = text,
            .AutoSize = false,
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.MiddleLeft,
            .ForeColor = ServerUiStyle.TextColor,
            .Font = New Font("Segoe UI", If(heading, 10, 9), If(heading, FontStyle.Bold, FontStyle.Regular)),
            .Margin = Padding.Empty,
            .AutoEllipsis = true
            }
    End Function
    
    Friend Shared Function Table(ByVal columns As Integer) As TableLayoutPanel
        Dim panel As TableLayoutPanel = New TableLayoutPanel() With {
            .ColumnCount = columns,
            .RowCount = 1,
            .Dock = DockStyle.Fill,
            .Margin = Padding.Empty,
            .Padding = Padding.Empty,
            .BackColor = Color.Transparent
            }
        ' Each column gets an equal share, so 3 columns give 33.33% each.
        For index As Integer = 0 To (columns - 1)
            panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, (100.0F / columns)))
        Next
        Return panel
    End Function
    
    Friend Shared Sub Detach(ByVal layout As LayoutControl, ByVal control As Control)
        ' The lookup matches the item by its Control reference, and it runs before anything is
        ' changed.
        Dim item As LayoutControlItem = FindLayoutItem(layout.Root, control)
        control.Parent = Nothing
        If Not (item Is Nothing) Then
            layout.Remove(item, false)
            item.Owner = Nothing
            item.Dispose
        End If
        ' The control is forced visible whatever state the layout left it in.
        control.Visible = true
        Dim edit As BaseEdit = TryCast(control,BaseEdit)
        If (Not (edit) Is Nothing) Then
            ' Clearing StyleController stops the editor from taking its appearance from the
            ' layout's style controller.
            edit.StyleController = Nothing
        End If
        control.Dock = DockStyle.Fill
        ' The 8 px right margin separates neighbouring columns in the host table.
        control.Margin = New Padding(0, 2, 8, 2)
    End Sub
    
    Private Shared Function FindLayoutItem(ByVal group As LayoutControlGroup,  _
                ByVal control As Control) As LayoutControlItem
        ' The search is depth-first and returns the first matching item. When nothing matches,
        ' Detach only reparents and restyles the control.
        For Each item As BaseLayoutItem In group.Items
            Dim layoutItem As LayoutControlItem = TryCast(item,LayoutControlItem)
            If Not (layoutItem) Is Nothing Then
                If Object.ReferenceEquals(layoutItem.Control, control) Then
                    Return layoutItem
                End If
            Else
                Dim childGroup As LayoutControlGroup = TryCast(item,LayoutControlGroup)
                If Not (childGroup) Is Nothing Then
                    Dim nested As LayoutControlItem = FindLayoutItem(childGroup, control)
                    If Not (nested) Is Nothing Then
                        Return nested
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function
    
    Friend Shared Function Field(ByVal caption As String, ByVal control As Control) As TableLayoutPanel
        ' The field is one column with two rows: a 20 px caption row, then the control filling the
        ' remaining height.
        Dim host As TableLayoutPanel = Table(1)
        host.RowCount = 2
        host.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
        host.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        host.Controls.Add(Label(caption), 0, 0)
        host.Controls.Add(control, 0, 1)
        Return host
    End Function
    
    Friend Shared Function SmartIcon() As Image
        Using resourceStream As Stream = GetType(ServerCard).Assembly.GetManifestResourceStream("SmartIMS.Resources.SmartIcon.png")
            If (resourceStream Is Nothing) Then
                Return Nothing
            End If
            Using source As Image = Image.FromStream(resourceStream)
                ' Image.FromStream needs its stream kept open for the image's lifetime. Copying
                ' into a new Bitmap lets both the stream and the source image be disposed here.
                Return New Bitmap(source)
            End Using
        End Using
    End Function
End Class
