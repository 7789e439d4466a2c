Imports DevExpress.LookAndFeel

''' <summary>
''' The server's look: a light or a dark palette picked from the skin of the look and feel the
''' main window hands over, and ApplyTo, which restyles a form, a control tree or the tray menu
''' with it. Controls are marked by Tag: "WindowSurface" (window background), "CompactGrid"
''' (grid on a card), "LicenseValue" (read-only licence value on a card) and "LicenseStatus"
''' (a badge that paints itself and is left alone).
''' </summary>
Friend NotInheritable Class ServerUiStyle

    Private Shared lookAndFeel As UserLookAndFeel

    Private Shared ReadOnly LightPalette As Color() = {Color.FromArgb(243, 246, 250), Color.White, Color.FromArgb(32, 41, 56), Color.FromArgb(96, 108, 125)}
    Private Shared ReadOnly DarkPalette As Color() = {Color.FromArgb(32, 34, 38), Color.FromArgb(46, 49, 55), Color.FromArgb(235, 238, 242), Color.FromArgb(160, 168, 180)}

    Private Sub New()
    End Sub

    ''' <summary>The look and feel whose skin decides the palette (the main window's default one).</summary>
    Friend Shared Sub UseLookAndFeel(value As UserLookAndFeel)
        lookAndFeel = value
    End Sub

    Friend Shared ReadOnly Property CurrentLookAndFeel As UserLookAndFeel
        Get
            Return lookAndFeel
        End Get
    End Property

    ''' <summary>Skins whose name says dark, black or high contrast get the dark palette.</summary>
    Friend Shared ReadOnly Property IsDark As Boolean
        Get
            Dim skinName As String = If(lookAndFeel Is Nothing, Nothing, lookAndFeel.SkinName)
            If String.IsNullOrEmpty(skinName) Then Return False
            For Each word In {"Dark", "Black", "High Contrast", "Sharp"}
                If skinName.IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0 Then Return True
            Next
            Return False
        End Get
    End Property

    Private Shared ReadOnly Property Palette As Color()
        Get
            Return If(IsDark, DarkPalette, LightPalette)
        End Get
    End Property

    Friend Shared ReadOnly Property WindowColor As Color
        Get
            Return Palette(0)
        End Get
    End Property

    Friend Shared ReadOnly Property SurfaceColor As Color
        Get
            Return Palette(1)
        End Get
    End Property

    Friend Shared ReadOnly Property TextColor As Color
        Get
            Return Palette(2)
        End Get
    End Property

    Friend Shared ReadOnly Property MutedTextColor As Color
        Get
            Return Palette(3)
        End Get
    End Property

    ''' <summary>Restyles every open form, for instance after the skin was changed.</summary>
    Friend Shared Sub ApplyToOpenForms(sender As Object, e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            ApplyTo(form)
        Next
    End Sub

    Friend Shared Sub ApplyTo(control As Control)
        If control Is Nothing OrElse control.IsDisposed Then Return

        Dim menu = TryCast(control, ToolStrip)
        If menu IsNot Nothing Then
            menu.BackColor = SurfaceColor
            menu.ForeColor = TextColor
            For Each item As ToolStripItem In menu.Items
                item.ForeColor = TextColor
            Next
            Return
        End If

        Select Case TryCast(control.Tag, String)
            Case "LicenseStatus"
                Return
            Case "WindowSurface"
                control.BackColor = WindowColor
            Case "CompactGrid", "LicenseValue"
                control.BackColor = SurfaceColor
                control.ForeColor = TextColor
            Case Else
                If TypeOf control Is Form Then
                    control.BackColor = WindowColor
                    control.ForeColor = TextColor
                ElseIf TypeOf control Is ServerCard Then
                    control.BackColor = SurfaceColor
                Else
                    ' Colours taken from either palette follow the current one; others are kept.
                    Dim back = Translate(control.BackColor, True)
                    ' A read-only box's system grey turns to the window colour in a dark palette, and back.
                    Dim box = TryCast(control, TextBoxBase)
                    If box IsNot Nothing AndAlso box.ReadOnly AndAlso (back.ToArgb() = SystemColors.Control.ToArgb() OrElse back.ToArgb() = LightPalette(0).ToArgb()) Then back = If(IsDark, WindowColor, SystemColors.Control)
                    If back <> control.BackColor Then control.BackColor = back
                    Dim fore = Translate(control.ForeColor, False)
                    If fore <> control.ForeColor Then control.ForeColor = fore
                End If
        End Select

        For Each child As Control In control.Controls
            ApplyTo(child)
        Next
    End Sub

    Private Shared Function Translate(value As Color, isBack As Boolean) As Color
        If isBack AndAlso value = Color.Transparent Then Return value
        For index As Integer = 0 To LightPalette.Length - 1
            If value.ToArgb() = LightPalette(index).ToArgb() OrElse value.ToArgb() = DarkPalette(index).ToArgb() Then
                Return Palette(index)
            End If
        Next
        If Not isBack AndAlso value.ToArgb() = SystemColors.ControlText.ToArgb() Then Return TextColor
        Return value
    End Function
End Class
