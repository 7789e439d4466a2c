Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

End Class
