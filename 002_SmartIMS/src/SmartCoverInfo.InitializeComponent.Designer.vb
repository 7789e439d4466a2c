Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lyMaster = New DevExpress.XtraLayout.LayoutControl()
        Me.grdCompany = New DevExpress.XtraGrid.GridControl()
        Me.gvCompany = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.txtDate = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemButtonEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.txtEInvoiceValidSubscriber = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsBatchNumberEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsWorkshopEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsWarrantyEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsMeterReadingEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsSiteGiantERPSerialNumberEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsOEMEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsExtendedFieldEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.dtBusinessIntelligencePlusEnterprise = New DevExpress.XtraEditors.DateEdit()
        Me.dtBusinessIntelligencePlusStandard = New DevExpress.XtraEditors.DateEdit()
        Me.txtBusinessIntelligencePlusEnterprise = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBusinessIntelligencePlusStandard = New DevExpress.XtraEditors.CheckEdit()
        Me.dtAutoCountIntegration = New DevExpress.XtraEditors.DateEdit()
        Me.txtAutoCountIntegration = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsPriceBookEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.dtBusinessIntelligencePlus = New DevExpress.XtraEditors.DateEdit()
        Me.txtBusinessIntelligencePlus = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsBatchEmailEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.dtWebAPI = New DevExpress.XtraEditors.DateEdit()
        Me.dtWMSBCSIntegration = New DevExpress.XtraEditors.DateEdit()
        Me.dtSQLAccountingIntegration = New DevExpress.XtraEditors.DateEdit()
        Me.dtiBankIntegration = New DevExpress.XtraEditors.DateEdit()
        Me.dtKarlLagerfeldIntegration = New DevExpress.XtraEditors.DateEdit()
        Me.dtAdidasIntegration = New DevExpress.XtraEditors.DateEdit()
        Me.txtWebAPI = New DevExpress.XtraEditors.CheckEdit()
        Me.txtWMSBCSIntegration = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSQLAccountingIntegration = New DevExpress.XtraEditors.CheckEdit()
        Me.txtiBankIntegration = New DevExpress.XtraEditors.CheckEdit()
        Me.txtKarlLagerfeldIntegration = New DevExpress.XtraEditors.CheckEdit()
        Me.txtAdidasIntegration = New DevExpress.XtraEditors.CheckEdit()
        Me.txtDynaMod_Online_Store_StoreCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtDynaMod_MarketPlace_StoreCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtDynaMod_Online_Store_ExpiryDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtDynaMod_Marketplace_ExpiryDate = New DevExpress.XtraEditors.DateEdit()
        Me.chkTwoInOneKey = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsAdvanceMultiCurrencyEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsLocationControlEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsPurchaseRequestControlEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsPurchaseGroupControlEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsSubsidiaryCompanyEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsSerialNumberEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtProductCountryName = New DevExpress.XtraEditors.TextEdit()
        Me.txtIsStockMatrixEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtIsBusinessIntelligenceModuleEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.txtServiceProviderContactPerson = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductLicenseUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductLicenseType = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductActivationDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtProductSerialKey = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductIsActivate = New DevExpress.XtraEditors.CheckEdit()
        Me.txtProductRegisteredToCompanyROC = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductRegisteredToCompanyName = New DevExpress.XtraEditors.TextEdit()
        Me.txtCoverSerialKey = New DevExpress.XtraEditors.TextEdit()
        Me.txtCoverActivateDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtCoverYearVersion = New DevExpress.XtraEditors.TextEdit()
        Me.txtServiceProviderEmail = New DevExpress.XtraEditors.TextEdit()
        Me.txtServiceProviderEldeNixWebSite = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.txtServiceProviderName = New DevExpress.XtraEditors.TextEdit()
        Me.txtServiceProviderFax = New DevExpress.XtraEditors.TextEdit()
        Me.txtServiceProviderTelephone = New DevExpress.XtraEditors.TextEdit()
        Me.txtServiceProviderWebSite = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.txtCoverValidSubscriber = New DevExpress.XtraEditors.CheckEdit()
        Me.txtProductVersion = New DevExpress.XtraEditors.TextEdit()
        Me.txtCoverDaysToExpire = New DevExpress.XtraEditors.TextEdit()
        Me.txtCoverExpiryDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtProductSTDAccountingUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductSTDInventoryUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductSTDFullUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductPROInventoryUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductPROFullUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductENTInventoryUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtProductENTFullUserCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtDynaMod_SiteGiant_ERP_ExpiryDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtDynaMod_SiteGiant_ERP_StoreCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtDynaMod_O2O_ECOM_ExpiryDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtDynaMod_O2O_ECOM_StoreCount = New DevExpress.XtraEditors.TextEdit()
        Me.txtDynaMod_Price_Checker_ExpiryDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtDynaMod_Price_Checker_StoreCount = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem46 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem43 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem44 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem45 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem47 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem48 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem49 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem50 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem51 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem52 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem53 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem54 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem55 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem56 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem57 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem58 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem59 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem60 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem61 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem62 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem63 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem64 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem65 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup8 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem66 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem67 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem72 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup9 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem68 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem69 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup10 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem70 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem71 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciOEM = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciMeterReading = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciWarranty = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciWorkshop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciBatchNumber = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgEInvoice = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem73 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciCompany = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtIsAdvanceCostEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem74 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.lyMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lyMaster.SuspendLayout()
        CType(Me.grdCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEInvoiceValidSubscriber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsBatchNumberEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsWorkshopEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsWarrantyEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsMeterReadingEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsSiteGiantERPSerialNumberEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsOEMEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsExtendedFieldEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBusinessIntelligencePlusEnterprise.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBusinessIntelligencePlusEnterprise.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBusinessIntelligencePlusStandard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBusinessIntelligencePlusStandard.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessIntelligencePlusEnterprise.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessIntelligencePlusStandard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtAutoCountIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtAutoCountIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAutoCountIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsPriceBookEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBusinessIntelligencePlus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBusinessIntelligencePlus.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessIntelligencePlus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsBatchEmailEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtWebAPI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtWebAPI.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtWMSBCSIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtWMSBCSIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtSQLAccountingIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtSQLAccountingIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiBankIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiBankIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtKarlLagerfeldIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtKarlLagerfeldIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtAdidasIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtAdidasIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebAPI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWMSBCSIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQLAccountingIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtiBankIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKarlLagerfeldIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdidasIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Online_Store_StoreCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_MarketPlace_StoreCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Online_Store_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Online_Store_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Marketplace_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Marketplace_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTwoInOneKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsAdvanceMultiCurrencyEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsLocationControlEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsPurchaseRequestControlEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsPurchaseGroupControlEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsSubsidiaryCompanyEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsSerialNumberEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductCountryName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsStockMatrixEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsBusinessIntelligenceModuleEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderContactPerson.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductLicenseUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductLicenseType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductActivationDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductActivationDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductSerialKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductIsActivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductRegisteredToCompanyROC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductRegisteredToCompanyName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverSerialKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverActivateDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverActivateDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverYearVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderEldeNixWebSite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderTelephone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceProviderWebSite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverValidSubscriber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverDaysToExpire.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverExpiryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoverExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductSTDAccountingUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductSTDInventoryUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductSTDFullUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductPROInventoryUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductPROFullUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductENTInventoryUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductENTFullUserCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_SiteGiant_ERP_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_SiteGiant_ERP_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_SiteGiant_ERP_StoreCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_O2O_ECOM_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_O2O_ECOM_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_O2O_ECOM_StoreCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Price_Checker_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Price_Checker_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDynaMod_Price_Checker_StoreCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem49, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem56, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem59, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem61, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem63, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem65, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem66, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem67, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem72, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem68, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem69, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem71, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciOEM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciMeterReading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciWarranty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciWorkshop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciBatchNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgEInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIsAdvanceCostEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem74, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lyMaster
        '
        Me.lyMaster.Controls.Add(Me.txtIsAdvanceCostEnabled)
        Me.lyMaster.Controls.Add(Me.grdCompany)
        Me.lyMaster.Controls.Add(Me.txtEInvoiceValidSubscriber)
        Me.lyMaster.Controls.Add(Me.txtIsBatchNumberEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsWorkshopEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsWarrantyEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsMeterReadingEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsSiteGiantERPSerialNumberEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsOEMEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsExtendedFieldEnabled)
        Me.lyMaster.Controls.Add(Me.dtBusinessIntelligencePlusEnterprise)
        Me.lyMaster.Controls.Add(Me.dtBusinessIntelligencePlusStandard)
        Me.lyMaster.Controls.Add(Me.txtBusinessIntelligencePlusEnterprise)
        Me.lyMaster.Controls.Add(Me.txtBusinessIntelligencePlusStandard)
        Me.lyMaster.Controls.Add(Me.dtAutoCountIntegration)
        Me.lyMaster.Controls.Add(Me.txtAutoCountIntegration)
        Me.lyMaster.Controls.Add(Me.txtIsPriceBookEnabled)
        Me.lyMaster.Controls.Add(Me.dtBusinessIntelligencePlus)
        Me.lyMaster.Controls.Add(Me.txtBusinessIntelligencePlus)
        Me.lyMaster.Controls.Add(Me.txtIsBatchEmailEnabled)
        Me.lyMaster.Controls.Add(Me.dtWebAPI)
        Me.lyMaster.Controls.Add(Me.dtWMSBCSIntegration)
        Me.lyMaster.Controls.Add(Me.dtSQLAccountingIntegration)
        Me.lyMaster.Controls.Add(Me.dtiBankIntegration)
        Me.lyMaster.Controls.Add(Me.dtKarlLagerfeldIntegration)
        Me.lyMaster.Controls.Add(Me.dtAdidasIntegration)
        Me.lyMaster.Controls.Add(Me.txtWebAPI)
        Me.lyMaster.Controls.Add(Me.txtWMSBCSIntegration)
        Me.lyMaster.Controls.Add(Me.txtSQLAccountingIntegration)
        Me.lyMaster.Controls.Add(Me.txtiBankIntegration)
        Me.lyMaster.Controls.Add(Me.txtKarlLagerfeldIntegration)
        Me.lyMaster.Controls.Add(Me.txtAdidasIntegration)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_Online_Store_StoreCount)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_MarketPlace_StoreCount)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_Online_Store_ExpiryDate)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_Marketplace_ExpiryDate)
        Me.lyMaster.Controls.Add(Me.chkTwoInOneKey)
        Me.lyMaster.Controls.Add(Me.txtIsAdvanceMultiCurrencyEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsLocationControlEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsPurchaseRequestControlEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsPurchaseGroupControlEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsSubsidiaryCompanyEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsSerialNumberEnabled)
        Me.lyMaster.Controls.Add(Me.txtProductCountryName)
        Me.lyMaster.Controls.Add(Me.txtIsStockMatrixEnabled)
        Me.lyMaster.Controls.Add(Me.txtIsBusinessIntelligenceModuleEnabled)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderContactPerson)
        Me.lyMaster.Controls.Add(Me.txtProductLicenseUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductLicenseType)
        Me.lyMaster.Controls.Add(Me.txtProductActivationDate)
        Me.lyMaster.Controls.Add(Me.txtProductSerialKey)
        Me.lyMaster.Controls.Add(Me.txtProductIsActivate)
        Me.lyMaster.Controls.Add(Me.txtProductRegisteredToCompanyROC)
        Me.lyMaster.Controls.Add(Me.txtProductRegisteredToCompanyName)
        Me.lyMaster.Controls.Add(Me.txtCoverSerialKey)
        Me.lyMaster.Controls.Add(Me.txtCoverActivateDate)
        Me.lyMaster.Controls.Add(Me.txtCoverYearVersion)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderEmail)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderEldeNixWebSite)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderName)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderFax)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderTelephone)
        Me.lyMaster.Controls.Add(Me.txtServiceProviderWebSite)
        Me.lyMaster.Controls.Add(Me.txtCoverValidSubscriber)
        Me.lyMaster.Controls.Add(Me.txtProductVersion)
        Me.lyMaster.Controls.Add(Me.txtCoverDaysToExpire)
        Me.lyMaster.Controls.Add(Me.txtCoverExpiryDate)
        Me.lyMaster.Controls.Add(Me.txtProductSTDAccountingUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductSTDInventoryUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductSTDFullUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductPROInventoryUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductPROFullUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductENTInventoryUserCount)
        Me.lyMaster.Controls.Add(Me.txtProductENTFullUserCount)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_SiteGiant_ERP_ExpiryDate)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_SiteGiant_ERP_StoreCount)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_O2O_ECOM_ExpiryDate)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_O2O_ECOM_StoreCount)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_Price_Checker_ExpiryDate)
        Me.lyMaster.Controls.Add(Me.txtDynaMod_Price_Checker_StoreCount)
        Me.lyMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lyMaster.Location = New System.Drawing.Point(0, 0)
        Me.lyMaster.Name = "lyMaster"
        Me.lyMaster.OptionsView.IsReadOnly = DevExpress.Utils.DefaultBoolean.[True]
        Me.lyMaster.Root = Me.LayoutControlGroup1
        Me.lyMaster.Size = New System.Drawing.Size(708, 704)
        Me.lyMaster.TabIndex = 0
        Me.lyMaster.Text = "LayoutControl1"
        '
        'grdCompany
        '
        Me.grdCompany.EmbeddedNavigator.AllowHtmlTextInToolTip = DevExpress.Utils.DefaultBoolean.[True]
        Me.grdCompany.EmbeddedNavigator.Buttons.Append.Visible = False
        Me.grdCompany.EmbeddedNavigator.Buttons.CancelEdit.Visible = False
        Me.grdCompany.EmbeddedNavigator.Buttons.Edit.Visible = False
        Me.grdCompany.EmbeddedNavigator.Buttons.EndEdit.Visible = False
        Me.grdCompany.EmbeddedNavigator.Buttons.Remove.Visible = False
        Me.grdCompany.EmbeddedNavigator.ToolTipIconType = DevExpress.Utils.ToolTipIconType.None
        Me.grdCompany.Location = New System.Drawing.Point(36, 1113)
        Me.grdCompany.MainView = Me.gvCompany
        Me.grdCompany.MinimumSize = New System.Drawing.Size(0, 150)
        Me.grdCompany.Name = "grdCompany"
        Me.grdCompany.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit2, Me.RepositoryItemButtonEdit1, Me.RepositoryItemButtonEdit2, Me.txtDate})
        Me.grdCompany.Size = New System.Drawing.Size(619, 150)
        Me.grdCompany.TabIndex = 88
        Me.grdCompany.UseEmbeddedNavigator = True
        Me.grdCompany.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCompany})
        '
        'gvCompany
        '
        Me.gvCompany.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5})
        Me.gvCompany.GridControl = Me.grdCompany
        Me.gvCompany.Name = "gvCompany"
        Me.gvCompany.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCompany.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvCompany.OptionsBehavior.Editable = False
        Me.gvCompany.OptionsBehavior.ReadOnly = True
        Me.gvCompany.OptionsLayout.Columns.StoreAllOptions = True
        Me.gvCompany.OptionsView.ColumnAutoWidth = False
        Me.gvCompany.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.gvCompany.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Name"
        Me.GridColumn1.FieldName = "CompanyName"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        Me.GridColumn1.Width = 350
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "ROC"
        Me.GridColumn2.FieldName = "RegistrationNo"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        Me.GridColumn2.Width = 90
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "TIN"
        Me.GridColumn3.FieldName = "CompanyTIN"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        Me.GridColumn3.Width = 90
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Effective Date"
        Me.GridColumn4.ColumnEdit = Me.txtDate
        Me.GridColumn4.FieldName = "EffectiveDate"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        Me.GridColumn4.Width = 90
        '
        'txtDate
        '
        Me.txtDate.AutoHeight = False
        Me.txtDate.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDate.Name = "txtDate"
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Expiry Date"
        Me.GridColumn5.ColumnEdit = Me.txtDate
        Me.GridColumn5.FieldName = "ExpiryDate"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        Me.GridColumn5.Width = 90
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Caption = "Check"
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        Me.RepositoryItemCheckEdit2.ValueChecked = CType("True", Object)
        Me.RepositoryItemCheckEdit2.ValueUnchecked = CType("False", Object)
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'RepositoryItemButtonEdit2
        '
        Me.RepositoryItemButtonEdit2.AutoHeight = False
        Me.RepositoryItemButtonEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit2.Name = "RepositoryItemButtonEdit2"
        '
        'txtEInvoiceValidSubscriber
        '
        Me.txtEInvoiceValidSubscriber.Location = New System.Drawing.Point(36, 1086)
        Me.txtEInvoiceValidSubscriber.Name = "txtEInvoiceValidSubscriber"
        Me.txtEInvoiceValidSubscriber.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtEInvoiceValidSubscriber.Properties.Appearance.Options.UseFont = True
        Me.txtEInvoiceValidSubscriber.Properties.Caption = "Valid E-Invoice Subscriber"
        Me.txtEInvoiceValidSubscriber.Properties.ReadOnly = True
        Me.txtEInvoiceValidSubscriber.Size = New System.Drawing.Size(619, 23)
        Me.txtEInvoiceValidSubscriber.StyleController = Me.lyMaster
        Me.txtEInvoiceValidSubscriber.TabIndex = 87
        '
        'txtIsBatchNumberEnabled
        '
        Me.txtIsBatchNumberEnabled.Location = New System.Drawing.Point(24, 378)
        Me.txtIsBatchNumberEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsBatchNumberEnabled.Name = "txtIsBatchNumberEnabled"
        Me.txtIsBatchNumberEnabled.Properties.Caption = "Batch Number"
        Me.txtIsBatchNumberEnabled.Properties.ReadOnly = True
        Me.txtIsBatchNumberEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsBatchNumberEnabled.StyleController = Me.lyMaster
        Me.txtIsBatchNumberEnabled.TabIndex = 86
        '
        'txtIsWorkshopEnabled
        '
        Me.txtIsWorkshopEnabled.Location = New System.Drawing.Point(24, 354)
        Me.txtIsWorkshopEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsWorkshopEnabled.Name = "txtIsWorkshopEnabled"
        Me.txtIsWorkshopEnabled.Properties.Caption = "Workshop"
        Me.txtIsWorkshopEnabled.Properties.ReadOnly = True
        Me.txtIsWorkshopEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsWorkshopEnabled.StyleController = Me.lyMaster
        Me.txtIsWorkshopEnabled.TabIndex = 85
        '
        'txtIsWarrantyEnabled
        '
        Me.txtIsWarrantyEnabled.Location = New System.Drawing.Point(24, 330)
        Me.txtIsWarrantyEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsWarrantyEnabled.Name = "txtIsWarrantyEnabled"
        Me.txtIsWarrantyEnabled.Properties.Caption = "Warranty"
        Me.txtIsWarrantyEnabled.Properties.ReadOnly = True
        Me.txtIsWarrantyEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsWarrantyEnabled.StyleController = Me.lyMaster
        Me.txtIsWarrantyEnabled.TabIndex = 84
        '
        'txtIsMeterReadingEnabled
        '
        Me.txtIsMeterReadingEnabled.Location = New System.Drawing.Point(24, 306)
        Me.txtIsMeterReadingEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsMeterReadingEnabled.Name = "txtIsMeterReadingEnabled"
        Me.txtIsMeterReadingEnabled.Properties.Caption = "Meter Reading"
        Me.txtIsMeterReadingEnabled.Properties.ReadOnly = True
        Me.txtIsMeterReadingEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsMeterReadingEnabled.StyleController = Me.lyMaster
        Me.txtIsMeterReadingEnabled.TabIndex = 83
        '
        'txtIsSiteGiantERPSerialNumberEnabled
        '
        Me.txtIsSiteGiantERPSerialNumberEnabled.Location = New System.Drawing.Point(36, 837)
        Me.txtIsSiteGiantERPSerialNumberEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsSiteGiantERPSerialNumberEnabled.Name = "txtIsSiteGiantERPSerialNumberEnabled"
        Me.txtIsSiteGiantERPSerialNumberEnabled.Properties.Caption = "Serial Number"
        Me.txtIsSiteGiantERPSerialNumberEnabled.Properties.ReadOnly = True
        Me.txtIsSiteGiantERPSerialNumberEnabled.Size = New System.Drawing.Size(619, 20)
        Me.txtIsSiteGiantERPSerialNumberEnabled.StyleController = Me.lyMaster
        Me.txtIsSiteGiantERPSerialNumberEnabled.TabIndex = 82
        '
        'txtIsOEMEnabled
        '
        Me.txtIsOEMEnabled.Location = New System.Drawing.Point(24, 282)
        Me.txtIsOEMEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsOEMEnabled.Name = "txtIsOEMEnabled"
        Me.txtIsOEMEnabled.Properties.Caption = "OEM"
        Me.txtIsOEMEnabled.Properties.ReadOnly = True
        Me.txtIsOEMEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsOEMEnabled.StyleController = Me.lyMaster
        Me.txtIsOEMEnabled.TabIndex = 81
        '
        'txtIsExtendedFieldEnabled
        '
        Me.txtIsExtendedFieldEnabled.Location = New System.Drawing.Point(24, 258)
        Me.txtIsExtendedFieldEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsExtendedFieldEnabled.Name = "txtIsExtendedFieldEnabled"
        Me.txtIsExtendedFieldEnabled.Properties.Caption = "Extended Field"
        Me.txtIsExtendedFieldEnabled.Properties.ReadOnly = True
        Me.txtIsExtendedFieldEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsExtendedFieldEnabled.StyleController = Me.lyMaster
        Me.txtIsExtendedFieldEnabled.TabIndex = 80
        '
        'dtBusinessIntelligencePlusEnterprise
        '
        Me.dtBusinessIntelligencePlusEnterprise.EditValue = Nothing
        Me.dtBusinessIntelligencePlusEnterprise.Location = New System.Drawing.Point(347, -6)
        Me.dtBusinessIntelligencePlusEnterprise.Name = "dtBusinessIntelligencePlusEnterprise"
        Me.dtBusinessIntelligencePlusEnterprise.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtBusinessIntelligencePlusEnterprise.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtBusinessIntelligencePlusEnterprise.Properties.ReadOnly = True
        Me.dtBusinessIntelligencePlusEnterprise.Size = New System.Drawing.Size(320, 20)
        Me.dtBusinessIntelligencePlusEnterprise.StyleController = Me.lyMaster
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class
