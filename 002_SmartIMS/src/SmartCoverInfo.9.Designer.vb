Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer

    Friend WithEvents txtDynaMod_CalteVan_ERP_ExpiryDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDynaMod_CalteVan_ERP_StoreCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtIsCalteVanERPSerialNumberEnabled As DevExpress.XtraEditors.CheckEdit
End Class
