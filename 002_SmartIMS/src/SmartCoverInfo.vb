' Designer-maintained half of a partial WinForms UserControl that shows a read-out of cover,
' product licence, service-provider, module and integration details. Every editor sits inside the
' single DevExpress LayoutControl lyMaster, where each LayoutControlItem wraps one editor and the
' LayoutControlGroups gather the items into sections. The editors are Friend WithEvents, so any
' part of this partial class can attach handlers with Handles clauses, and other code in the
' assembly can reach them directly. The only non-control state is one Boolean flag at the end of
' the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared Private and without WithEvents, unlike the editors below, so it cannot be the
    ''' target of a Handles clause and is not reachable from elsewhere in the assembly.
    ''' </summary>
    Private detailsTabs As DevExpress.XtraTab.XtraTabControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Root layout host: editors are positioned by the LayoutControlItems that wrap them, not by
    ''' their own Location or Size, so layout changes belong on the items and groups.
    ''' </summary>
    Friend WithEvents lyMaster As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' Item and group numbers follow the order the designer created them in, not their on-screen
    ''' position, so a name such as LayoutControlItem2 says nothing about where it appears.
    ''' </summary>
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' Days-to-expire is a plain TextEdit, while the expiry date beside it is a DateEdit, so only
    ''' the date value is typed as a date by the control itself.
    ''' </summary>
    Friend WithEvents txtCoverDaysToExpire As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCoverExpiryDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtProductVersion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The txt prefix is used here for a CheckEdit; across this class the prefix does not indicate
    ''' the editor kind, so check the declared type before reading or setting a value.
    ''' </summary>
    Friend WithEvents txtCoverValidSubscriber As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtServiceProviderName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtServiceProviderFax As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtServiceProviderTelephone As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' HyperLinkEdit rather than TextEdit, so the stored value is shown as a link the user can
    ''' activate.
    ''' </summary>
    Friend WithEvents txtServiceProviderWebSite As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Second HyperLinkEdit for a separate web site, laid out by its own item, LayoutControlItem11.
    ''' </summary>
    Friend WithEvents txtServiceProviderEldeNixWebSite As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtServiceProviderEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The year-version, activate date and serial key editors below complete the cover section with
    ''' the expiry fields above.
    ''' </summary>
    Friend WithEvents txtCoverYearVersion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtCoverActivateDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtCoverSerialKey As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Registration name and ROC are separate TextEdits, each with its own layout item (16 and 17).
    ''' </summary>
    Friend WithEvents txtProductRegisteredToCompanyROC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductRegisteredToCompanyName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' LayoutControlGroup4 is declared just before the product-activation editors (active flag,
    ''' serial key, licence type, activation date and user count) that follow.
    ''' </summary>
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtProductIsActivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtProductSerialKey As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtProductLicenseType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductActivationDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The licence user count is a TextEdit, so its value is text unless the editor is configured
    ''' otherwise.
    ''' </summary>
    Friend WithEvents txtProductLicenseUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtServiceProviderContactPerson As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Module switches are CheckEdits despite the txt prefix; each is shown through its own layout
    ''' item.
    ''' </summary>
    Friend WithEvents txtIsBusinessIntelligenceModuleEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtIsStockMatrixEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Seven consecutive layout items are declared here ahead of the seven user-count editors
    ''' below.
    ''' </summary>
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Seven user-count TextEdits, one for each prefix and type combination as named; adding
    ''' another tier means adding both an editor and a LayoutControlItem to hold it.
    ''' </summary>
    Friend WithEvents txtProductSTDAccountingUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductSTDInventoryUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductSTDFullUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductPROInventoryUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductPROFullUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductENTInventoryUserCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtProductENTFullUserCount As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Country name is a TextEdit wrapped by LayoutControlItem31.
    ''' </summary>
    Friend WithEvents txtProductCountryName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Further feature switches follow as CheckEdits, each needing its own layout item to be
    ''' visible in lyMaster.
    ''' </summary>
    Friend WithEvents txtIsSubsidiaryCompanyEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtIsSerialNumberEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtIsLocationControlEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtIsPurchaseRequestControlEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtIsPurchaseGroupControlEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Declared next to LayoutControlItem39, which is its likely host item.
    ''' </summary>
    Friend WithEvents txtIsAdvanceMultiCurrencyEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The only editor with a chk prefix; like the txt-prefixed CheckEdits it holds a checked
    ''' state.
    ''' </summary>
    Friend WithEvents chkTwoInOneKey As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem46 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Two expiry DateEdits, each later matched by a store-count TextEdit (98 and 99) with the same
    ''' name stem, under the two groups declared next.
    ''' </summary>
    Friend WithEvents txtDynaMod_Online_Store_ExpiryDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDynaMod_Marketplace_ExpiryDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup6 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Store counts are TextEdits, so any numeric meaning comes from how the value is read or
    ''' formatted.
    ''' </summary>
    Friend WithEvents txtDynaMod_Online_Store_StoreCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDynaMod_MarketPlace_StoreCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Each dt-prefixed DateEdit here has a txt-prefixed CheckEdit with the same suffix below,
    ''' pairing an enabled flag with a date; keep both halves in step when adding or removing an
    ''' integration.
    ''' </summary>
    Friend WithEvents dtWebAPI As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtWMSBCSIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtSQLAccountingIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtiBankIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtKarlLagerfeldIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtAdidasIntegration As DevExpress.XtraEditors.DateEdit
    ''' <summary>
    ''' These six CheckEdits are the flag halves of the date pairs above, matched by name suffix.
    ''' </summary>
    Friend WithEvents txtWebAPI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtWMSBCSIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSQLAccountingIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtiBankIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtKarlLagerfeldIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtAdidasIntegration As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Twelve layout items follow, enough to host the six date and six flag editors declared just
    ''' above.
    ''' </summary>
    Friend WithEvents LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem45 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem47 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem48 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem49 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem50 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem51 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem52 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem53 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem54 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Flag for the BusinessIntelligencePlus module, paired with dtBusinessIntelligencePlus
    ''' declared a few lines below.
    ''' </summary>
    Friend WithEvents txtBusinessIntelligencePlus As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtIsBatchEmailEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem55 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem56 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Date half of the BusinessIntelligencePlus pair, hosted by LayoutControlItem57.
    ''' </summary>
    Friend WithEvents dtBusinessIntelligencePlus As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem57 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtIsPriceBookEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem58 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Another flag and date pair with matching suffix; dtAutoCountIntegration follows two lines
    ''' below.
    ''' </summary>
    Friend WithEvents txtAutoCountIntegration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem59 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents dtAutoCountIntegration As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem60 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Enterprise and Standard variants repeat the dt and txt pairing, giving two more date and
    ''' flag pairs with three layout items after them.
    ''' </summary>
    Friend WithEvents dtBusinessIntelligencePlusEnterprise As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtBusinessIntelligencePlusStandard As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtBusinessIntelligencePlusEnterprise As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtBusinessIntelligencePlusStandard As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem61 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem62 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem63 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Plain Boolean state rather than a control; it starts as False and, being a field of a
    ''' partial class, can be read and set from any part of SmartCoverInfo.
    ''' </summary>
    Private FShopifyLicenceAdded As Boolean
End Class
