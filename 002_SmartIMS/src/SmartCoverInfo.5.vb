' Fills a license and subscription summary control from the object returned by
' SmartLicenseInfo.Instance. One load routine copies each entity value into a matching editor,
' check box or date field, in groups for product, cover, service provider, special modules and
' integrations. Several optional module sections keep their designer visibility and are made
' always visible only when their flag is set. The e-invoice group is shown or hidden in both
' cases, and when shown it binds a grid to the active company rows. The control only reads the
' entity and writes nothing back.
#Region "Imports"

Imports DevExpress.XtraEditors.Repository

#End Region

Partial Public Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

#Region "Form Events"

    ''' <summary>
    ''' Reads every value from the entity once per call, so calling it again refreshes the controls
    ''' with the entity's current state. It does no validation or conversion and leaves each editor
    ''' to interpret the EditValue it is given.
    ''' </summary>
    Private Sub SmartCoverInfo_Load(sender As System.Object, e As System.EventArgs)
        ' VB names are not case sensitive, so objentity here and objEntity below are the same
        ' local reference.
        Dim objentity As SmartLicenseInfo = SmartLicenseInfo.Instance
        ' Load Data Into Form
        ' Product Information
        txtProductIsActivate.Checked = objEntity.ProductIsActivate
        txtProductRegisteredToCompanyName.EditValue = objEntity.ProductRegisteredToCompanyName
        txtProductRegisteredToCompanyROC.EditValue = objEntity.ProductRegisteredToCompanyROC
        txtProductActivationDate.EditValue = objEntity.ProductActivationDate
        txtProductSerialKey.EditValue = objEntity.ProductSerialKey
        txtProductLicenseType.EditValue = objEntity.ProductLicenseType
        txtProductCountryName.EditValue = objEntity.ProductCountryName
        txtProductLicenseUserCount.EditValue = objEntity.ProductLicenseUserCount
        chkTwoInOneKey.Checked = objEntity.ProductTwoInOneKey
        ' Seven per-edition user counts, for the STD, PRO and ENT tiers, each shown in its own
        ' editor beside the overall license user count above.
        txtProductSTDAccountingUserCount.EditValue = objEntity.DynaMod_STD_Accounting_UserCount
        txtProductSTDInventoryUserCount.EditValue = objEntity.DynaMod_STD_Inventory_UserCount
        txtProductSTDFullUserCount.EditValue = objEntity.DynaMod_STD_Full_UserCount
        txtProductPROInventoryUserCount.EditValue = objEntity.DynaMod_PRO_Inventory_UserCount
        txtProductPROFullUserCount.EditValue = objEntity.DynaMod_PRO_Full_UserCount
        txtProductENTInventoryUserCount.EditValue = objEntity.DynaMod_ENT_Inventory_UserCount
        txtProductENTFullUserCount.EditValue = objEntity.DynaMod_ENT_Full_UserCount

        ' Cover Information
        txtCoverValidSubscriber.Checked = objEntity.CoverIsSubscribe
        txtCoverSerialKey.EditValue = objEntity.CoverProductSerialKey
        txtCoverActivateDate.EditValue = objEntity.CoverActivationDate
        txtCoverExpiryDate.EditValue = objEntity.CoverExpiryDate
        ' Days to expire is taken as stored on the entity rather than recomputed from the expiry
        ' date shown above, so the two agree only if the entity keeps them in step.
        txtCoverDaysToExpire.EditValue = objEntity.CoverDaysToExpire
        txtCoverYearVersion.EditValue = objEntity.CoverYearVersion
        ' The version text is a fixed literal built with String.Format and is not read from the
        ' entity or the assembly, so it changes only when this line is edited.
        txtProductVersion.Text = String.Format("{0} {1} Build {2}", "DynaMod Server Socket", "2025.1", "0001")

        ' Client Relation Information
        txtServiceProviderName.EditValue = objEntity.ServiceProviderName
        txtServiceProviderContactPerson.EditValue = objEntity.ServiceProviderContactPerson
        txtServiceProviderTelephone.EditValue = objEntity.ServiceProviderTelephone
        txtServiceProviderFax.EditValue = objEntity.ServiceProviderFax
        txtServiceProviderEmail.EditValue = objEntity.ServiceProviderEmail
        txtServiceProviderWebSite.EditValue = objEntity.ServiceProviderWebSite
        txtServiceProviderEldeNixWebSite.EditValue = objEntity.EldeNixWebSite

        ' Special module flags map directly onto check boxes, and these first twelve only tick a
        ' box without changing the layout.
        txtIsBusinessIntelligenceModuleEnabled.Checked = objEntity.DynaMod_SpecialModule_BusinessIntelligence
        txtIsStockMatrixEnabled.Checked = objEntity.DynaMod_SpecialModule_StockMatrix
        txtIsSerialNumberEnabled.Checked = objEntity.DynaMod_SpecialModule_SerialNumber
        txtIsSubsidiaryCompanyEnabled.Checked = objEntity.DynaMod_SpecialModule_SubsidiaryCompany
        txtIsPurchaseGroupControlEnabled.Checked = objEntity.DynaMod_SpecialModule_PurchaseGroupControl
        txtIsPurchaseRequestControlEnabled.Checked = objEntity.DynaMod_SpecialModule_PurchaseRequestControl
        txtIsLocationControlEnabled.Checked = objEntity.DynaMod_SpecialModule_LocationControl
        txtIsAdvanceMultiCurrencyEnabled.Checked = objEntity.DynaMod_SpecialModule_AdvanceMultiCurrency
        txtIsAdvanceCostEnabled.Checked = objEntity.DynaMod_SpecialModule_Advance_Cost
        txtIsBatchEmailEnabled.Checked = objEntity.DynaMod_SpecialModule_BatchEmail
        txtIsPriceBookEnabled.Checked = objEntity.DynaMod_SpecialModule_PriceBook
        txtIsExtendedFieldEnabled.Checked = objEntity.DynaMod_SpecialModule_ExtendedField

        txtIsOEMEnabled.Checked = objEntity.DynaMod_SpecialModule_OEM
        ' Only the true case touches the layout item. When the flag is false the visibility is
        ' left as it already was, so a section shown on an earlier call stays shown.
        If objEntity.DynaMod_SpecialModule_OEM Then
            lciOEM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        txtIsMeterReadingEnabled.Checked = objEntity.DynaMod_SpecialModule_Meter_Reading
        If objEntity.DynaMod_SpecialModule_Meter_Reading Then
            lciMeterReading.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        txtIsBatchNumberEnabled.Checked = objEntity.DynaMod_SpecialModule_Batch_Number
        If objEntity.DynaMod_SpecialModule_Batch_Number Then
            lciBatchNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        txtIsWarrantyEnabled.Checked = objEntity.DynaMod_SpecialModule_Warranty
        If objEntity.DynaMod_SpecialModule_Warranty Then
            lciWarranty.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        txtIsWorkshopEnabled.Checked = objEntity.DynaMod_SpecialModule_Workshop
        If objEntity.DynaMod_SpecialModule_Workshop Then
            lciWorkshop.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        ' The marketplace, online store, ERP, O2O and price checker entries each pair an expiry
        ' date with a store count.
        txtIsSiteGiantERPSerialNumberEnabled.Checked = objEntity.DynaMod_SpecialModule_SiteGiantERPSerialNumber
        txtDynaMod_Marketplace_ExpiryDate.EditValue = objEntity.DynaMod_MarketPlace_ExpiryDate
        txtDynaMod_MarketPlace_StoreCount.EditValue = objEntity.DynaMod_MarketPlace_StoreCount
        txtDynaMod_Online_Store_ExpiryDate.EditValue = objEntity.DynaMod_Online_Store_ExpiryDate
        txtDynaMod_Online_Store_StoreCount.EditValue = objEntity.DynaMod_Online_Store_StoreCount
        txtDynaMod_SiteGiant_ERP_ExpiryDate.EditValue = objEntity.DynaMod_SiteGiant_ERP_ExpiryDate
        txtDynaMod_SiteGiant_ERP_StoreCount.EditValue = objEntity.DynaMod_SiteGiant_ERP_StoreCount
        txtDynaMod_O2O_ECOM_ExpiryDate.EditValue = objEntity.DynaMod_O2O_ECOM_ExpiryDate
        txtDynaMod_O2O_ECOM_StoreCount.EditValue = objEntity.DynaMod_O2O_ECOM_StoreCount

        txtDynaMod_Price_Checker_ExpiryDate.EditValue = objEntity.DynaMod_Price_Checker_ExpiryDate
        txtDynaMod_Price_Checker_StoreCount.EditValue = objEntity.DynaMod_Price_Checker_StoreCount

        ' Each integration is shown as a value editor paired with a date editor holding its
        ' expiry, and nothing here checks that an enabled integration has a future expiry.
        txtAdidasIntegration.EditValue = objEntity.DynaMod_Adidas_Integration
        dtAdidasIntegration.EditValue = objEntity.DynaMod_Adidas_Integration_ExpiryDate

        txtKarlLagerfeldIntegration.EditValue = objEntity.DynaMod_Karl_Lagerfeld_Integration
        dtKarlLagerfeldIntegration.EditValue = objEntity.DynaMod_Karl_Lagerfeld_Integration_ExpiryDate

        txtiBankIntegration.EditValue = objEntity.DynaMod_i_Bank_Integration
        dtiBankIntegration.EditValue = objEntity.DynaMod_i_Bank_Integration_ExpiryDate

        txtSQLAccountingIntegration.EditValue = objEntity.DynaMod_SQL_Accounting_Integration
        dtSQLAccountingIntegration.EditValue = objEntity.DynaMod_SQL_Accounting_Integration_ExpiryDate

        txtWMSBCSIntegration.EditValue = objEntity.DynaMod_WMS_BCS_Integration
        dtWMSBCSIntegration.EditValue = objEntity.DynaMod_WMS_BCS_Integration_ExpiryDate

        txtWebAPI.EditValue = objEntity.DynaMod_Web_API
        dtWebAPI.EditValue = objEntity.DynaMod_Web_API_ExpiryDate

        txtBusinessIntelligencePlus.EditValue = objEntity.DynaMod_BI_Plus
        dtBusinessIntelligencePlus.EditValue = objEntity.DynaMod_BI_Plus_ExpiryDate

        txtAutoCountIntegration.EditValue = objEntity.DynaMod_AutoCount_Integration
        dtAutoCountIntegration.EditValue = objEntity.DynaMod_AutoCount_Integration_ExpiryDate

        'BI Plus (Standard/Enterprise)
        txtBusinessIntelligencePlusStandard.EditValue = objEntity.DynaMod_BI_Plus_Standard
        ' The BI Plus standard and enterprise tiers use the same value-plus-expiry pairing as the
        ' integrations above.
        dtBusinessIntelligencePlusStandard.EditValue = objEntity.DynaMod_BI_Plus_Standard_ExpiryDate

        txtBusinessIntelligencePlusEnterprise.EditValue = objEntity.DynaMod_BI_Plus_Enterprise
        dtBusinessIntelligencePlusEnterprise.EditValue = objEntity.DynaMod_BI_Plus_Enterprise_ExpiryDate
        txtEInvoiceValidSubscriber.Checked = objEntity.DynaMod_SpecialModule_EInvoice

        ' Unlike the other optional sections, the e-invoice group is set in both branches, so its
        ' visibility always follows the current flag.
        If objEntity.DynaMod_SpecialModule_EInvoice Then
            lcgEInvoice.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Try
                ' Keeps only company rows whose IsActive column is 'Y' and copies them into a new
                ' DataTable for the grid. CopyToDataTable throws when no rows match, and Select
                ' throws if CompanyInfo is Nothing. In either case the empty Catch leaves the
                ' grid's previous DataSource in place.
                grdCompany.DataSource = objEntity.CompanyInfo.Select("IsActive='Y'").CopyToDataTable()

            Catch ex As Exception

            End Try

        Else
            lcgEInvoice.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

        ' Clears only this local variable; the object returned by SmartLicenseInfo.Instance is
        ' unaffected.
        objEntity = Nothing

    End Sub

#End Region

End Class
