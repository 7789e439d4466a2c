Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents dtKarlLagerfeldIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtAdidasIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtKarlLagerfeldIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtAdidasIntegration As DevExpress.XtraEditors.CheckEdit
End Class
