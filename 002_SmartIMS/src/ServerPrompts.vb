''' <summary>
''' The server's fixed questions and notices, shown through the styled ServerMessageBox. The
''' texts are those the earlier version asked with MessageBox.
''' </summary>
Friend NotInheritable Class ServerPrompts

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Each kind maps to a fixed text, caption, buttons, icon and default button. The result is
    ''' whatever ServerMessageBox returns, so callers compare it with Yes or OK.
    ''' </summary>
    Friend Shared Function Show(owner As IWin32Window, kind As ServerPromptKind) As DialogResult
        Select Case kind
            Case ServerPromptKind.ConfirmSave
                ' Yes is the default button here, so Enter confirms the save.
                Return ServerMessageBox.Show(owner, "Are you sure you want to save the settings?", "Save Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Case ServerPromptKind.SettingsSaved
                Return ServerMessageBox.Show(owner, "Setting successfully saved. You need to restart application in order to refresh the connection.", "Reminder", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Case ServerPromptKind.LicenseDownloaded
                Return ServerMessageBox.Show(owner, "License download completed. You need to restart application in order to refresh the license.", "Reminder", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Case ServerPromptKind.SaveBeforeClose
                Return ServerMessageBox.Show(owner, "Do you want to save your setting before close this form?", "Save Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Case ServerPromptKind.ActivationRestart
                ' Two vbNewLine values leave a blank line between the notice and the question.
                Return ServerMessageBox.Show(owner, String.Format("Activation will be effective after restart of the program.{0}{1}Do you want to restart the program now?", vbNewLine, vbNewLine), "License Activation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Case ServerPromptKind.SwitchTo32Bit
                ' The bitness switches default to the second button, No, so pressing Enter does
                ' not switch.
                Return ServerMessageBox.Show(owner, "Are you sure you want to switch from 64bit to 32bit version?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case ServerPromptKind.SwitchTo64Bit
                Return ServerMessageBox.Show(owner, "Are you sure you want to switch from 32bit to 64bit version?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Else
                ' A value outside the listed kinds, such as an undefined integer cast to the enum,
                ' throws instead of showing an empty box.
                Throw New ArgumentOutOfRangeException("kind")
        End Select
    End Function

    ''' <summary>The database screens' messages, styled like the other prompts.</summary>
    Friend Shared Function ShowDatabase(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
        ' Every argument goes to ServerMessageBox unchanged, so the caller chooses buttons, icon
        ' and default.
        Return ServerMessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
    End Function

    Friend Shared Function ConfirmShortcut(shortcutName As String, caption As String) As DialogResult
        ' Unlike the other prompts, this one passes no owner and uses the overload without one.
        Return ServerMessageBox.Show("Continue with creating desktop shortcut for " & shortcutName & "?", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
    End Function

    Friend Shared Function ConfirmSocketCreation(owner As IWin32Window, portNumberFrom As Integer, portNumberTo As Integer) As DialogResult
        ' Both port numbers are inserted as given; for example, 5000 and 5010 read "from 5000 to
        ' 5010".
        Return ServerMessageBox.Show(owner, String.Format("Are you sure you want to create DynaMod server socket for port number from {0} to {1}?", portNumberFrom, portNumberTo), "Create DynaMod Server Socket", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
    End Function
End Class
