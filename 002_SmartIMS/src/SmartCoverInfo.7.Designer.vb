Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents dtDalbeVexIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtNornenoIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDalbeVexIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtNornenoIntegration As DevExpress.XtraEditors.CheckEdit
End Class
