''' <summary>
''' Integer-backed identifiers for the prompts the server can show, numbered 0 through 6.
''' </summary>
Friend Enum ServerPromptKind As Integer
    ConfirmSave = 0
    SettingsSaved = 1
    LicenseDownloaded = 2
    SaveBeforeClose = 3
    ActivationRestart = 4
    SwitchTo32Bit = 5
    SwitchTo64Bit = 6
End Enum
