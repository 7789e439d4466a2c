' Fills a read-only licence summary form from the licence information object when the form loads,
' first adding in code a few editors and layout groups that the values need. Load calls two
' builders before reading any values. One inserts a group with an expiry date editor and a store
' count editor beside LayoutControlGroup8. The other creates the LITE and middleware key boxes,
' the LITE user counts and two module checkboxes inside LayoutControlGroup4. Each builder is
' guarded so a repeated call does nothing. Load then copies each licence property into its editor,
' shows the layout items of several enabled optional modules, and shows or hides the E-Invoice
' group with its grid of active companies before ApplyDetailsLayout runs.
Partial Public Class SmartCoverInfo

    Private Class LicenseField
        Friend Editor As Control
        Friend Caption As String
        Friend Section As String
    End Class

    ''' <summary>
    ''' The two builder calls must come first. The With block below writes to chkLiteKey, the LITE
    ''' user counts and the supply chain and optical boxes, and AddLiteAndModuleFields is what
    ''' assigns those fields. Without it they would still be Nothing here, and the first such
    ''' assignment would throw.
    ''' </summary>
    Private Sub SmartCoverInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AddShopifyLicenceGroup()
        Me.AddLiteAndModuleFields()

        ' Every value on the form is read from this one object inside the With block, so the form
        ' shows a snapshot taken at load time.
        Dim lclsInfo As SmartLicenseInfo = SmartLicenseInfo.Instance()

        With lclsInfo
            txtProductIsActivate.Checked = .ProductIsActivate
            txtProductRegisteredToCompanyName.EditValue = .ProductRegisteredToCompanyName
            txtProductRegisteredToCompanyROC.EditValue = .ProductRegisteredToCompanyROC
            txtProductActivationDate.EditValue = .ProductActivationDate
            txtProductSerialKey.EditValue = .ProductSerialKey
            txtProductLicenseType.EditValue = .ProductLicenseType
            txtProductCountryName.EditValue = .ProductCountryName
            txtProductLicenseUserCount.EditValue = .ProductLicenseUserCount
            ' These two checkboxes and the LITE user counts below exist only because
            ' AddLiteAndModuleFields ran at the top of this handler.
            chkTwoInOneKey.Checked = .ProductTwoInOneKey
            chkLiteKey.Checked = .ProductLiteKey
            chkMiddlewareKey.Checked = .ProductMiddlewareKey
            txtProductSTDAccountingUserCount.EditValue = .DynaMod_STD_Accounting_UserCount
            txtProductSTDInventoryUserCount.EditValue = .DynaMod_STD_Inventory_UserCount
            txtProductSTDFullUserCount.EditValue = .DynaMod_STD_Full_UserCount
            txtProductPROInventoryUserCount.EditValue = .DynaMod_PRO_Inventory_UserCount
            txtProductPROFullUserCount.EditValue = .DynaMod_PRO_Full_UserCount
            txtProductENTInventoryUserCount.EditValue = .DynaMod_ENT_Inventory_UserCount
            txtProductENTFullUserCount.EditValue = .DynaMod_ENT_Full_UserCount
            txtProductLITEInventoryUserCount.EditValue = .DynaMod_LITE_Inventory_UserCount
            txtProductLITEFullUserCount.EditValue = .DynaMod_LITE_Full_UserCount
            txtCoverValidSubscriber.Checked = .CoverIsSubscribe
            txtCoverSerialKey.EditValue = .CoverProductSerialKey
            txtCoverActivateDate.EditValue = .CoverActivationDate
            txtCoverExpiryDate.EditValue = .CoverExpiryDate
            txtCoverDaysToExpire.EditValue = .CoverDaysToExpire
            txtCoverYearVersion.EditValue = .CoverYearVersion
            ' This text is built from fixed literals, not from the licence object, so it does not
            ' change with the licence that is loaded.
            txtProductVersion.Text = String.Format("{0} {1} Build {2}", "DynaMod Server Socket", "2026.2", "0007")

            txtServiceProviderName.EditValue = .ServiceProviderName
            txtServiceProviderContactPerson.EditValue = .ServiceProviderContactPerson
            txtServiceProviderTelephone.EditValue = .ServiceProviderTelephone
            txtServiceProviderFax.EditValue = .ServiceProviderFax
            txtServiceProviderEmail.EditValue = .ServiceProviderEmail
            txtServiceProviderWebSite.EditValue = .ServiceProviderWebSite
            txtServiceProviderEldeNixWebSite.EditValue = .EldeNixWebSite

            ' -----------------------------------------------------------------
            ' Special Modules
            ' -----------------------------------------------------------------
            txtIsBusinessIntelligenceModuleEnabled.Checked = .DynaMod_SpecialModule_BusinessIntelligence
            txtIsStockMatrixEnabled.Checked = .DynaMod_SpecialModule_StockMatrix
            txtIsSerialNumberEnabled.Checked = .DynaMod_SpecialModule_SerialNumber
            txtIsSubsidiaryCompanyEnabled.Checked = .DynaMod_SpecialModule_SubsidiaryCompany
            txtIsPurchaseGroupControlEnabled.Checked = .DynaMod_SpecialModule_PurchaseGroupControl
            txtIsPurchaseRequestControlEnabled.Checked = .DynaMod_SpecialModule_PurchaseRequestControl
            txtIsLocationControlEnabled.Checked = .DynaMod_SpecialModule_LocationControl
            txtIsAdvanceMultiCurrencyEnabled.Checked = .DynaMod_SpecialModule_AdvanceMultiCurrency
            txtIsAdvanceCostEnabled.Checked = .DynaMod_SpecialModule_Advance_Cost
            txtIsBatchEmailEnabled.Checked = .DynaMod_SpecialModule_BatchEmail
            txtIsPriceBookEnabled.Checked = .DynaMod_SpecialModule_PriceBook
            txtIsExtendedFieldEnabled.Checked = .DynaMod_SpecialModule_ExtendedField
            txtIsOEMEnabled.Checked = .DynaMod_SpecialModule_OEM
            ' Module items are only ever raised to Always here, never lowered. A disabled module
            ' keeps the visibility its item started with; for supply chain and optical that is
            ' Never, as set in AddLiteAndModuleFields.
            If .DynaMod_SpecialModule_OEM = True Then
                lciOEM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsMeterReadingEnabled.Checked = .DynaMod_SpecialModule_Meter_Reading
            If .DynaMod_SpecialModule_Meter_Reading = True Then
                lciMeterReading.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsBatchNumberEnabled.Checked = .DynaMod_SpecialModule_Batch_Number
            If .DynaMod_SpecialModule_Batch_Number = True Then
                lciBatchNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsWarrantyEnabled.Checked = .DynaMod_SpecialModule_Warranty
            If .DynaMod_SpecialModule_Warranty = True Then
                lciWarranty.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsWorkshopEnabled.Checked = .DynaMod_SpecialModule_Workshop
            If .DynaMod_SpecialModule_Workshop = True Then
                lciWorkshop.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsSupplyChainEnabled.Checked = .DynaMod_SpecialModule_SupplyChain
            If .DynaMod_SpecialModule_SupplyChain = True Then
                lciSupplyChain.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsOpticalEnabled.Checked = .DynaMod_SpecialModule_Optical
            If .DynaMod_SpecialModule_Optical = True Then
                lciOptical.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            txtIsSiteGiantERPSerialNumberEnabled.Checked = .DynaMod_SpecialModule_SiteGiantERPSerialNumber

            ' Each online channel is shown as an expiry date plus a store count, copied as they
            ' come with no check against the current date.
            txtDynaMod_Marketplace_ExpiryDate.EditValue = .DynaMod_MarketPlace_ExpiryDate
            txtDynaMod_MarketPlace_StoreCount.EditValue = .DynaMod_MarketPlace_StoreCount
            txtDynaMod_Online_Store_ExpiryDate.EditValue = .DynaMod_Online_Store_ExpiryDate
            txtDynaMod_Online_Store_StoreCount.EditValue = .DynaMod_Online_Store_StoreCount
            txtDynaMod_SiteGiant_ERP_ExpiryDate.EditValue = .DynaMod_SiteGiant_ERP_ExpiryDate
            txtDynaMod_SiteGiant_ERP_StoreCount.EditValue = .DynaMod_SiteGiant_ERP_StoreCount
            txtDynaMod_Shopify_ExpiryDate.EditValue = .DynaMod_Shopify_ExpiryDate
            txtDynaMod_Shopify_StoreCount.EditValue = .DynaMod_Shopify_StoreCount
            txtDynaMod_O2O_ECOM_ExpiryDate.EditValue = .DynaMod_O2O_ECOM_ExpiryDate
            txtDynaMod_O2O_ECOM_StoreCount.EditValue = .DynaMod_O2O_ECOM_StoreCount
            txtDynaMod_Price_Checker_ExpiryDate.EditValue = .DynaMod_Price_Checker_ExpiryDate
            txtDynaMod_Price_Checker_StoreCount.EditValue = .DynaMod_Price_Checker_StoreCount
            ' Each integration is a pair: the text editor gets the integration value and the
            ' matching dt editor gets its expiry date.
            txtAdidasIntegration.EditValue = .DynaMod_Adidas_Integration
            dtAdidasIntegration.EditValue = .DynaMod_Adidas_Integration_ExpiryDate
            txtKarlLagerfeldIntegration.EditValue = .DynaMod_Karl_Lagerfeld_Integration
            dtKarlLagerfeldIntegration.EditValue = .DynaMod_Karl_Lagerfeld_Integration_ExpiryDate
            txtiBankIntegration.EditValue = .DynaMod_i_Bank_Integration
            dtiBankIntegration.EditValue = .DynaMod_i_Bank_Integration_ExpiryDate
            txtSQLAccountingIntegration.EditValue = .DynaMod_SQL_Accounting_Integration
            dtSQLAccountingIntegration.EditValue = .DynaMod_SQL_Accounting_Integration_ExpiryDate
            txtWMSBCSIntegration.EditValue = .DynaMod_WMS_BCS_Integration
            dtWMSBCSIntegration.EditValue = .DynaMod_WMS_BCS_Integration_ExpiryDate
            txtWebAPI.EditValue = .DynaMod_Web_API
            dtWebAPI.EditValue = .DynaMod_Web_API_ExpiryDate
            txtBusinessIntelligencePlus.EditValue = .DynaMod_BI_Plus
            dtBusinessIntelligencePlus.EditValue = .DynaMod_BI_Plus_ExpiryDate
            txtAutoCountIntegration.EditValue = .DynaMod_AutoCount_Integration
            dtAutoCountIntegration.EditValue = .DynaMod_AutoCount_Integration_ExpiryDate
            txtBusinessIntelligencePlusStandard.EditValue = .DynaMod_BI_Plus_Standard
            dtBusinessIntelligencePlusStandard.EditValue = .DynaMod_BI_Plus_Standard_ExpiryDate
            txtBusinessIntelligencePlusEnterprise.EditValue = .DynaMod_BI_Plus_Enterprise
            dtBusinessIntelligencePlusEnterprise.EditValue = .DynaMod_BI_Plus_Enterprise_ExpiryDate

            txtEInvoiceValidSubscriber.Checked = .DynaMod_SpecialModule_EInvoice

            ' Unlike the module items above, the E-Invoice group is set explicitly in both
            ' branches, so it is hidden whenever the module is off.
            If .DynaMod_SpecialModule_EInvoice = True Then
                lcgEInvoice.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Try
                    ' Select filters CompanyInfo rows whose IsActive is Y. CopyToDataTable throws
                    ' when no row matches, and the empty Catch then leaves the grid with whatever
                    ' DataSource it had, so an E-Invoice licence with no active company shows an
                    ' empty or unchanged grid instead of an error.
                    Me.grdCompany.DataSource = .CompanyInfo.Select("IsActive='Y'").CopyToDataTable
                Catch ex As Exception
                End Try
            Else
                lcgEInvoice.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

        End With

        ' Runs last, after every value and visibility above is settled, so it works on the final
        ' state of the layout.
        ApplyDetailsLayout()

    End Sub

    Private Sub AddShopifyLicenceGroup()
        ' The flag is set before any control or layout work is done, so a second call returns at
        ' once and never adds a duplicate group.
        If FShopifyLicenceAdded Then Exit Sub

        FShopifyLicenceAdded = True

        ' Names are assigned in code because these editors are placed in the layout here, not by
        ' the designer.
        Me.txtDynaMod_Shopify_ExpiryDate.Name = "txtDynaMod_Shopify_ExpiryDate"
        Me.txtDynaMod_Shopify_StoreCount.Name = "txtDynaMod_Shopify_StoreCount"

        For Each editor As DevExpress.XtraEditors.BaseEdit In New DevExpress.XtraEditors.BaseEdit() {Me.txtDynaMod_Shopify_ExpiryDate, Me.txtDynaMod_Shopify_StoreCount}
            ' Sharing lyMaster as style controller gives the new editors the same look as the rest
            ' of the form.
            editor.StyleController = Me.lyMaster
            editor.Properties.ReadOnly = True
            ' Cleared so the editors stay blank until Load copies in the expiry date and store
            ' count.
            editor.EditValue = Nothing
        Next

        ' BeginUpdate batches the layout changes. EndUpdate sits in Finally so the layout is
        ' released even if adding the group throws.
        Me.lyMaster.BeginUpdate()
        Try
            ' LayoutControlGroup8 is cast to LayoutGroup to reach its Parent, and the parent is
            ' cast back to LayoutControlGroup. The new group is added there, to the right of
            ' LayoutControlGroup8, as a sibling rather than a child.
            Dim grpShopify As DevExpress.XtraLayout.LayoutControlGroup = CType(CType(Me.LayoutControlGroup8, DevExpress.XtraLayout.LayoutGroup).Parent, DevExpress.XtraLayout.LayoutControlGroup).AddGroup("Shopify", Me.LayoutControlGroup8, DevExpress.XtraLayout.Utils.InsertType.Right)
            ' AddItem wraps each editor in a layout item whose label is the given caption.
            grpShopify.AddItem("Expiry Date", Me.txtDynaMod_Shopify_ExpiryDate)
            grpShopify.AddItem("Store Count", Me.txtDynaMod_Shopify_StoreCount)
        Finally
            Me.lyMaster.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' The LITE and middleware keys, the LITE user counts and the Supply Chain and Optical modules
    ''' are declared with the designer fields, but no designer part creates them. They are made
    ''' here once, read-only like the other fields, and added to LayoutControlGroup4; the two
    ''' module items start hidden, as the other optional modules do, until Load shows them.
    ''' </summary>
    Private Sub AddLiteAndModuleFields()
        ' chkLiteKey acts as the sentinel for all six controls: they are created together below,
        ' so if it exists the rest do too.
        If chkLiteKey IsNot Nothing Then Exit Sub

        chkLiteKey = New DevExpress.XtraEditors.CheckEdit() With {.Name = "chkLiteKey"}
        chkMiddlewareKey = New DevExpress.XtraEditors.CheckEdit() With {.Name = "chkMiddlewareKey"}
        txtProductLITEInventoryUserCount = New DevExpress.XtraEditors.TextEdit() With {.Name = "txtProductLITEInventoryUserCount"}
        txtProductLITEFullUserCount = New DevExpress.XtraEditors.TextEdit() With {.Name = "txtProductLITEFullUserCount"}
        txtIsSupplyChainEnabled = New DevExpress.XtraEditors.CheckEdit() With {.Name = "txtIsSupplyChainEnabled"}
        txtIsOpticalEnabled = New DevExpress.XtraEditors.CheckEdit() With {.Name = "txtIsOpticalEnabled"}
        ' The captions go on the checkboxes themselves, because their layout items are added with
        ' empty text and would otherwise show no label.
        txtIsSupplyChainEnabled.Properties.Caption = "Supply Chain"
        txtIsOpticalEnabled.Properties.Caption = "Optical"
        ' Read-only and styled through lyMaster like the other fields, so these controls only
        ' display licence values.
        For Each editor As DevExpress.XtraEditors.BaseEdit In New DevExpress.XtraEditors.BaseEdit() {chkLiteKey, chkMiddlewareKey, txtProductLITEInventoryUserCount, txtProductLITEFullUserCount, txtIsSupplyChainEnabled, txtIsOpticalEnabled}
            editor.StyleController = Me.lyMaster
            editor.Properties.ReadOnly = True
        Next

        ' Same batching as in AddShopifyLicenceGroup; Finally guarantees EndUpdate runs.
        Me.lyMaster.BeginUpdate()
        Try
            ' The layout items returned by AddItem are stored in the form's fields, so other code
            ' can reach them; Load uses lciSupplyChain and lciOptical to show those modules.
            LayoutControlItem75 = LayoutControlGroup4.AddItem("LITE Package", chkLiteKey)
            LayoutControlItem76 = LayoutControlGroup4.AddItem("Middleware Package", chkMiddlewareKey)
            LayoutControlItem77 = LayoutControlGroup4.AddItem("LITE - Inventory User", txtProductLITEInventoryUserCount)
            LayoutControlItem78 = LayoutControlGroup4.AddItem("LITE - Full User", txtProductLITEFullUserCount)
            ' Empty item text leaves the checkbox caption as the only label, in the same style as
            ' the other special-module checkboxes.
            lciSupplyChain = LayoutControlGroup4.AddItem("", txtIsSupplyChainEnabled)
            lciOptical = LayoutControlGroup4.AddItem("", txtIsOpticalEnabled)
            ' Both start hidden, so the supply chain and optical rows appear only when Load finds
            ' their module enabled.
            lciSupplyChain.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            lciOptical.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Finally
            Me.lyMaster.EndUpdate()
        End Try
    End Sub

End Class
