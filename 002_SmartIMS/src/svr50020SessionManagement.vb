Imports DevExpress.XtraEditors

Imports RemObjects.SDK.Server
Imports UltimateFileSystem
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository

''' <summary>
''' The kick and shutdown-warning controls start hidden; the minutes box accepts 1 to 3600 and
''' defaults to 5.
''' </summary>
Public Class svr50020SessionManagement : Inherits smartScreenBase
     '    One of the function of this screen is to kick the user who might not removed all the records which they have acquired.

    '  Added two options:
    '1) Kick User
    '2) Warn the server shutdown

    '3) After warning shutdown, notify the user about the reason of shutdown


    Public Property myEventSinkManager As EventSinkManager
End Class
