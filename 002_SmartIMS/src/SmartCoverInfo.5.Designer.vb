Partial Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Me.LayoutControlItem60.TextVisible = False
        Me.LayoutControlItem61.Control = Me.txtBusinessIntelligencePlusStandard
        Me.LayoutControlItem61.Location = New System.Drawing.Point(0, 459)
        Me.LayoutControlItem61.Name = "LayoutControlItem61"
        Me.LayoutControlItem61.Size = New System.Drawing.Size(323, 24)
        Me.LayoutControlItem61.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem61.TextVisible = False
        Me.LayoutControlItem62.Control = Me.txtBusinessIntelligencePlusEnterprise
        Me.LayoutControlItem62.Location = New System.Drawing.Point(0, 483)
        Me.LayoutControlItem62.Name = "LayoutControlItem62"
        Me.LayoutControlItem62.Size = New System.Drawing.Size(323, 24)
        Me.LayoutControlItem62.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem62.TextVisible = False
        Me.LayoutControlItem63.Control = Me.dtBusinessIntelligencePlusStandard
        Me.LayoutControlItem63.Location = New System.Drawing.Point(323, 459)
        Me.LayoutControlItem63.Name = "LayoutControlItem63"
        Me.LayoutControlItem63.Size = New System.Drawing.Size(324, 24)
        Me.LayoutControlItem63.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem63.TextVisible = False
        Me.LayoutControlItem64.Control = Me.dtBusinessIntelligencePlusEnterprise
        Me.LayoutControlItem64.Location = New System.Drawing.Point(323, 483)
        Me.LayoutControlItem64.Name = "LayoutControlItem64"
        Me.LayoutControlItem64.Size = New System.Drawing.Size(324, 24)
        Me.LayoutControlItem64.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem64.TextVisible = False
        Me.LayoutControlItem65.Control = Me.txtIsExtendedFieldEnabled
        Me.LayoutControlItem65.Location = New System.Drawing.Point(0, 747)
        Me.LayoutControlItem65.Name = "LayoutControlItem65"
        Me.LayoutControlItem65.Size = New System.Drawing.Size(647, 24)
        Me.LayoutControlItem65.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem65.TextVisible = False
        Me.LayoutControlGroup8.CustomizationFormText = "SiteGiant ERP"
        Me.LayoutControlGroup8.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem66, Me.LayoutControlItem67, Me.LayoutControlItem72})
        Me.LayoutControlGroup8.Location = New System.Drawing.Point(0, 1245)
        Me.LayoutControlGroup8.Name = "LayoutControlGroup8"
        Me.LayoutControlGroup8.OptionsItemText.TextToControlDistance = 3
        Me.LayoutControlGroup8.Size = New System.Drawing.Size(647, 117)
        Me.LayoutControlGroup8.Text = "SiteGiant ERP"
        Me.LayoutControlItem66.Control = Me.txtDynaMod_SiteGiant_ERP_ExpiryDate
        Me.LayoutControlItem66.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem66.CustomizationFormText = "Expiry Date"
        Me.LayoutControlItem66.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem66.Name = "LayoutControlItem66"
        Me.LayoutControlItem66.Size = New System.Drawing.Size(623, 24)
        Me.LayoutControlItem66.Text = "Expiry Date"
        Me.LayoutControlItem66.TextSize = New System.Drawing.Size(104, 13)
        Me.LayoutControlItem67.Control = Me.txtDynaMod_SiteGiant_ERP_StoreCount
        Me.LayoutControlItem67.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem67.CustomizationFormText = "Store Count"
        Me.LayoutControlItem67.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem67.Name = "LayoutControlItem67"
        Me.LayoutControlItem67.Size = New System.Drawing.Size(623, 24)
        Me.LayoutControlItem67.Text = "Store Count"
        Me.LayoutControlItem67.TextSize = New System.Drawing.Size(104, 13)
        Me.LayoutControlItem72.Control = Me.txtIsSiteGiantERPSerialNumberEnabled
        Me.LayoutControlItem72.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem72.Name = "LayoutControlItem72"
        Me.LayoutControlItem72.Size = New System.Drawing.Size(623, 24)
        Me.LayoutControlItem72.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem72.TextVisible = False
        Me.LayoutControlGroup9.CustomizationFormText = "O2O Ecommerce"
        Me.LayoutControlGroup9.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem68, Me.LayoutControlItem69})
        Me.LayoutControlGroup9.Location = New System.Drawing.Point(0, 1362)
        Me.LayoutControlGroup9.Name = "LayoutControlGroup9"
        Me.LayoutControlGroup9.OptionsItemText.TextToControlDistance = 3
        Me.LayoutControlGroup9.Size = New System.Drawing.Size(647, 93)
        Me.LayoutControlGroup9.Text = "O2O Ecommerce"
        Me.LayoutControlItem68.Control = Me.txtDynaMod_O2O_ECOM_ExpiryDate
        Me.LayoutControlItem68.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem68.CustomizationFormText = "Expiry Date"
        Me.LayoutControlItem68.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem68.Name = "LayoutControlItem68"
        Me.LayoutControlItem68.Size = New System.Drawing.Size(623, 24)
        Me.LayoutControlItem68.Text = "Expiry Date"
        Me.LayoutControlItem68.TextSize = New System.Drawing.Size(104, 13)
        Me.LayoutControlItem69.Control = Me.txtDynaMod_O2O_ECOM_StoreCount
        Me.LayoutControlItem69.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem69.CustomizationFormText = "Store Count"
        Me.LayoutControlItem69.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem69.Name = "LayoutControlItem69"
        Me.LayoutControlItem69.Size = New System.Drawing.Size(623, 24)
        Me.LayoutControlItem69.Text = "Store Count"
        Me.LayoutControlItem69.TextSize = New System.Drawing.Size(104, 13)
        Me.LayoutControlGroup10.CustomizationFormText = "O2O Ecommerce"
        Me.LayoutControlGroup10.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem70, Me.LayoutControlItem71})
        Me.LayoutControlGroup10.Location = New System.Drawing.Point(0, 1455)
        Me.LayoutControlGroup10.Name = "LayoutControlGroup10"
        Me.LayoutControlGroup10.OptionsItemText.TextToControlDistance = 3
        Me.LayoutControlGroup10.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 6, 6)
        Me.LayoutControlGroup10.Size = New System.Drawing.Size(647, 87)
        Me.LayoutControlGroup10.Text = "Price Checker"
        Me.LayoutControlItem70.Control = Me.txtDynaMod_Price_Checker_ExpiryDate
        Me.LayoutControlItem70.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem70.CustomizationFormText = "Expiry Date"
        Me.LayoutControlItem70.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem70.Name = "LayoutControlItem70"
        Me.LayoutControlItem70.Size = New System.Drawing.Size(631, 24)
        Me.LayoutControlItem70.Text = "Expiry Date"
        Me.LayoutControlItem70.TextSize = New System.Drawing.Size(104, 13)
        Me.LayoutControlItem71.Control = Me.txtDynaMod_Price_Checker_StoreCount
        Me.LayoutControlItem71.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem71.CustomizationFormText = "Store Count"
        Me.LayoutControlItem71.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem71.Name = "LayoutControlItem71"
        Me.LayoutControlItem71.Size = New System.Drawing.Size(631, 24)
        Me.LayoutControlItem71.Text = "Store Count"
        Me.LayoutControlItem71.TextSize = New System.Drawing.Size(104, 13)
        Me.lciOEM.Control = Me.txtIsOEMEnabled
        Me.lciOEM.Location = New System.Drawing.Point(0, 771)
        Me.lciOEM.Name = "lciOEM"
        Me.lciOEM.Size = New System.Drawing.Size(647, 24)
        Me.lciOEM.TextSize = New System.Drawing.Size(0, 0)
        Me.lciOEM.TextVisible = False
        Me.lciOEM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.lciMeterReading.Control = Me.txtIsMeterReadingEnabled
        Me.lciMeterReading.Location = New System.Drawing.Point(0, 795)
        Me.lciMeterReading.Name = "lciMeterReading"
        Me.lciMeterReading.Size = New System.Drawing.Size(647, 24)
        Me.lciMeterReading.TextSize = New System.Drawing.Size(0, 0)
        Me.lciMeterReading.TextVisible = False
        Me.lciMeterReading.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.lciWarranty.Control = Me.txtIsWarrantyEnabled
        Me.lciWarranty.Location = New System.Drawing.Point(0, 819)
        Me.lciWarranty.Name = "lciWarranty"
        Me.lciWarranty.Size = New System.Drawing.Size(647, 24)
        Me.lciWarranty.TextSize = New System.Drawing.Size(0, 0)
        Me.lciWarranty.TextVisible = False
        Me.lciWarranty.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.lciWorkshop.Control = Me.txtIsWorkshopEnabled
        Me.lciWorkshop.Location = New System.Drawing.Point(0, 843)
        Me.lciWorkshop.Name = "lciWorkshop"
        Me.lciWorkshop.Size = New System.Drawing.Size(647, 24)
        Me.lciWorkshop.TextSize = New System.Drawing.Size(0, 0)
        Me.lciWorkshop.TextVisible = False
        Me.lciWorkshop.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.lciBatchNumber.Control = Me.txtIsBatchNumberEnabled
        Me.lciBatchNumber.Location = New System.Drawing.Point(0, 867)
        Me.lciBatchNumber.Name = "lciBatchNumber"
        Me.lciBatchNumber.Size = New System.Drawing.Size(647, 24)
        Me.lciBatchNumber.TextSize = New System.Drawing.Size(0, 0)
        Me.lciBatchNumber.TextVisible = False
        Me.lciBatchNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.lcgEInvoice.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem73, Me.lciCompany})
        Me.lcgEInvoice.Location = New System.Drawing.Point(0, 1542)
        Me.lcgEInvoice.Name = "lcgEInvoice"
        Me.lcgEInvoice.Size = New System.Drawing.Size(647, 226)
        Me.lcgEInvoice.Text = "E-Invoice"
        Me.lcgEInvoice.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LayoutControlItem73.Control = Me.txtEInvoiceValidSubscriber
        Me.LayoutControlItem73.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem73.Name = "LayoutControlItem73"
        Me.LayoutControlItem73.Size = New System.Drawing.Size(623, 27)
        Me.LayoutControlItem73.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem73.TextVisible = False
        Me.lciCompany.Control = Me.grdCompany
        Me.lciCompany.Location = New System.Drawing.Point(0, 27)
        Me.lciCompany.Name = "lciCompany"
        Me.lciCompany.Size = New System.Drawing.Size(623, 154)
        Me.lciCompany.TextSize = New System.Drawing.Size(0, 0)
        Me.lciCompany.TextVisible = False
        Me.txtIsAdvanceCostEnabled.Location = New System.Drawing.Point(24, 186)
        Me.txtIsAdvanceCostEnabled.Margin = New System.Windows.Forms.Padding(2)
        Me.txtIsAdvanceCostEnabled.Name = "txtIsAdvanceCostEnabled"
        Me.txtIsAdvanceCostEnabled.Properties.Caption = "Advance Cost"
        Me.txtIsAdvanceCostEnabled.Properties.ReadOnly = True
        Me.txtIsAdvanceCostEnabled.Size = New System.Drawing.Size(643, 20)
        Me.txtIsAdvanceCostEnabled.StyleController = Me.lyMaster
        Me.txtIsAdvanceCostEnabled.TabIndex = 89
        Me.LayoutControlItem74.Control = Me.txtIsAdvanceCostEnabled
        Me.LayoutControlItem74.Location = New System.Drawing.Point(0, 675)
        Me.LayoutControlItem74.Name = "LayoutControlItem74"
        Me.LayoutControlItem74.Size = New System.Drawing.Size(647, 24)
        Me.LayoutControlItem74.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem74.TextVisible = False
        '
        'SmartCoverInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lyMaster)
        Me.Name = "SmartCoverInfo"
        Me.Size = New System.Drawing.Size(708, 704)
        CType(Me.lyMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lyMaster.ResumeLayout(False)
        CType(Me.grdCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEInvoiceValidSubscriber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsBatchNumberEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsWorkshopEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsWarrantyEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsMeterReadingEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsSiteGiantERPSerialNumberEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsOEMEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsExtendedFieldEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBusinessIntelligencePlusEnterprise.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBusinessIntelligencePlusEnterprise.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBusinessIntelligencePlusStandard.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBusinessIntelligencePlusStandard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessIntelligencePlusEnterprise.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessIntelligencePlusStandard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtAutoCountIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtAutoCountIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAutoCountIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsPriceBookEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBusinessIntelligencePlus.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBusinessIntelligencePlus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessIntelligencePlus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsBatchEmailEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtWebAPI.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtWebAPI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtWMSBCSIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtWMSBCSIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtSQLAccountingIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtSQLAccountingIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiBankIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiBankIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtKarlLagerfeldIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtKarlLagerfeldIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtAdidasIntegration.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtAdidasIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebAPI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWMSBCSIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQLAccountingIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtiBankIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKarlLagerfeldIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdidasIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Online_Store_StoreCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_MarketPlace_StoreCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Online_Store_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Online_Store_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Marketplace_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Marketplace_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTwoInOneKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsAdvanceMultiCurrencyEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsLocationControlEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsPurchaseRequestControlEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsPurchaseGroupControlEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsSubsidiaryCompanyEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsSerialNumberEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductCountryName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsStockMatrixEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsBusinessIntelligenceModuleEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderContactPerson.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductLicenseUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductLicenseType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductActivationDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductActivationDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductSerialKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductIsActivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductRegisteredToCompanyROC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductRegisteredToCompanyName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverSerialKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverActivateDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverActivateDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverYearVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderEldeNixWebSite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderTelephone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceProviderWebSite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverValidSubscriber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverDaysToExpire.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoverExpiryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductSTDAccountingUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductSTDInventoryUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductSTDFullUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductPROInventoryUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductPROFullUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductENTInventoryUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductENTFullUserCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_SiteGiant_ERP_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_SiteGiant_ERP_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_SiteGiant_ERP_StoreCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_O2O_ECOM_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_O2O_ECOM_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_O2O_ECOM_StoreCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Price_Checker_ExpiryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Price_Checker_ExpiryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDynaMod_Price_Checker_StoreCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem48, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem49, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem54, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem56, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem57, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem58, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem59, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem61, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem62, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem63, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem65, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem66, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem67, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem72, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem68, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem69, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem70, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem71, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciOEM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciMeterReading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciWarranty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciWorkshop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciBatchNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgEInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIsAdvanceCostEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem74, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
