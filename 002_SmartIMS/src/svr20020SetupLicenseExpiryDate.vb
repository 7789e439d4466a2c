''' <summary>
''' Shows the stored license expiry date in a date editor and, on save, writes the edited date to
''' the embedded database and two singleton objects, then closes.
''' </summary>
Public Class svr20020SetupLicenseExpiryDate

    Private Sub svr20020SetupLicenseExpiryDate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtLicenseExpiryDate.DateTime = SmartServerEmbeddedDB.Instance.LicenseExpiryDate()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SmartServerEmbeddedDB.Instance.UpdateLicenseExpiryDate(txtLicenseExpiryDate.DateTime)
        ' Both singletons are set straight from the editor value; nothing here reloads them from
        ' the database.
        SmartLicenseInfo.Instance.ProductExpiryDate = txtLicenseExpiryDate.DateTime
        SmartCover.Instance.ProductExpiryDate = txtLicenseExpiryDate.DateTime
        Me.Close()
    End Sub
End Class
