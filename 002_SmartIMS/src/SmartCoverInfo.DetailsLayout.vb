' Rebuilds the control's license details screen: the editors already placed in the lyMaster layout
' are gathered, that layout is hidden, and the same editor controls are re-hosted as cards on a
' tabbed control. ApplyDetailsLayout drives the process: CollectLicenseFields walks the layout
' tree into a flat LicenseField list, then name prefixes, fixed name lists and section text route
' each field to one of five tab pages. AddDetailsPage gives each page a single-column card stack
' as its first control, and AddDetailsCard and AddModulesCard rely on that position. User counts
' become a type-by-kind matrix, and module check boxes become a grid that changes its column count
' as its width changes.
Option Strict On
Option Explicit On
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab

Partial Public Class SmartCoverInfo
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly txtDynaMod_Shopify_ExpiryDate As New DateEdit()
    Private ReadOnly txtDynaMod_Shopify_StoreCount As New TextEdit()

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend Sub ApplyDetailsLayout()
        ' A non-null detailsTabs means the layout was already built, so repeated calls do nothing
        ' and the editors are not moved twice.
        If detailsTabs IsNot Nothing Then Exit Sub

        SuspendLayout()
        Font = New Drawing.Font("Segoe UI", 9.0!)
        ' Setting the scale dimensions to the current ones after the font change keeps the scale
        ' factor at 1, so the new font does not rescale the existing children.
        AutoScaleDimensions = CurrentAutoScaleDimensions

        Dim allFields As New List(Of LicenseField)
        ' The flat list keeps the layout's tree order, and later steps partition it. Passing True
        ' makes the root count as visible, so only groups and items marked Never are excluded.
        CollectLicenseFields(lyMaster.Root, allFields, True)
        lyMaster.Visible = False

        detailsTabs = New XtraTabControl With {
            .Dock = DockStyle.Fill,
            .Name = "licenseDetailsTabs"
        }
        detailsTabs.LookAndFeel.ParentLookAndFeel = ServerUiStyle.CurrentLookAndFeel

        Dim overviewPage = AddDetailsPage("Overview")
        Dim usersPage = AddDetailsPage("Users && modules")
        Dim integrationsPage = AddDetailsPage("Integrations")
        Dim eInvoicePage = AddDetailsPage("E-Invoice")
        Dim providerPage = AddDetailsPage("Provider")

        Dim overviewFieldNames = {
            "txtProductIsActivate",
            "txtProductRegisteredToCompanyName",
            "txtProductRegisteredToCompanyROC",
            "txtProductSerialKey",
            "txtProductLicenseType",
            "txtProductCountryName",
            "txtProductLicenseUserCount",
            "txtProductActivationDate",
            "txtProductVersion"
        }
        Dim overviewFieldNameSet = New HashSet(Of String)(overviewFieldNames, StringComparer.Ordinal)
        Dim coverFieldNames = {
            "txtCoverValidSubscriber",
            "txtCoverSerialKey",
            "txtCoverActivateDate",
            "txtCoverExpiryDate",
            "txtCoverDaysToExpire",
            "txtCoverYearVersion"
        }

        ' Fields are ordered by their position in overviewFieldNames rather than by layout order,
        ' so the product card always follows that array.
        Dim productFields = allFields.
            Where(Function(field) overviewFieldNameSet.Contains(field.Editor.Name)).
            OrderBy(Function(field) Array.IndexOf(overviewFieldNames, field.Editor.Name)).
            ToList()
        ' Any txtCover editor missing from coverFieldNames gets index -1, so it sorts ahead of the
        ' listed ones. OrderBy is stable, so such fields keep their layout order among themselves.
        Dim coverFields = allFields.
            Where(Function(field) field.Editor.Name.StartsWith("txtCover", StringComparison.Ordinal)).
            OrderBy(Function(field) Array.IndexOf(coverFieldNames, field.Editor.Name)).
            ToList()
        AddLicenseCard(overviewPage, "Product information", productFields)
        AddLicenseCard(overviewPage, "Smart Cover information", coverFields)

        ' Everything still unplaced after the two overview cards is split further below. The
        ' routing is by name, so a renamed editor moves to another page.
        Dim remainingFields = allFields.Except(productFields).Except(coverFields).ToList()
        Dim switches = remainingFields.
            Where(Function(field) (field.Editor.Name.StartsWith("chk", StringComparison.Ordinal) OrElse
                field.Editor.Name.StartsWith("txtIs", StringComparison.Ordinal) OrElse
                field.Editor.Name.StartsWith("txtProduct", StringComparison.Ordinal)) AndAlso
                Not field.Editor.Name.StartsWith("txtIsSiteGiantERP", StringComparison.Ordinal)).
            ToList()
        ' Editors that match the switch prefixes but are not check boxes hold counts or values.
        ' They go to the users card, and only the real CheckEdits become module tiles.
        Dim nonSwitches = switches.Where(Function(field) TypeOf field.Editor IsNot CheckEdit).ToList()
        AddLicensedUsersCard(usersPage, nonSwitches)
        AddModulesCard(usersPage, switches.Except(nonSwitches).ToList())

        Dim providerFields = remainingFields.Where(Function(field) field.Editor.Name.StartsWith("txtServiceProvider", StringComparison.Ordinal)).ToList()
        AddLicenseCard(providerPage, "Service provider information", providerFields)
        Dim eInvoiceFields = remainingFields.Where(Function(field) field.Section = "E-Invoice").ToList()
        AddLicenseCard(eInvoicePage, "E-Invoice", eInvoiceFields)
        ' The E-Invoice tab is hidden when no field carries that section. The Provider tab stays
        ' visible even when empty.
        eInvoicePage.PageVisible = eInvoiceFields.Count > 0

        ' Whatever no earlier rule claimed lands on Integrations, with one card per section name
        ' in first-seen order.
        For Each group In remainingFields.
            Except(switches).
            Except(providerFields).
            Except(eInvoiceFields).
            GroupBy(Function(field) field.Section)
            AddLicenseCard(integrationsPage, group.Key, group.ToList())
        Next

        Controls.Add(detailsTabs)
        ' Bringing the tab control to the front of the z-order makes it dock last, so its Fill
        ' takes the space left by any other docked children.
        detailsTabs.BringToFront()
        ServerUiStyle.ApplyTo(Me)
        ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Visibility is inherited: once a group is marked Never, groupVisible stays False for its
    ''' whole subtree, and those editors are skipped.
    ''' </summary>
    Private Sub CollectLicenseFields(group As LayoutControlGroup, fields As List(Of LicenseField), parentVisible As Boolean)
        Dim groupVisible = parentVisible AndAlso group.Visibility <> DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        For Each item As BaseLayoutItem In group.Items
            Dim childGroup = TryCast(item, LayoutControlGroup)
            If childGroup IsNot Nothing Then
                CollectLicenseFields(childGroup, fields, groupVisible)
                Continue For
            End If

            Dim layoutItem = TryCast(item, LayoutControlItem)
            ' Items that are not LayoutControlItems, such as nested non-group items, and items
            ' without a hosted control produce no field.
            If layoutItem Is Nothing OrElse layoutItem.Control Is Nothing OrElse Not groupVisible OrElse layoutItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never Then Continue For

            ' "Store name:" becomes "Store name". A CheckEdit's own non-blank caption overrides
            ' the layout text, because the box shows that caption itself.
            Dim caption = layoutItem.Text.TrimEnd(":"c)
            Dim check = TryCast(layoutItem.Control, CheckEdit)
            If check IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(check.Properties.Caption) Then caption = check.Properties.Caption
            Dim sectionName = group.Text
            ' A module's txt or dt editor takes the caption of the txt<module> check box as its
            ' section. For example, dtWebAPI and txtWebAPI share one Integrations card. If that
            ' check box is absent or not a CheckEdit, the group text stays.
            For Each moduleName In {"AdidasIntegration", "KarlLagerfeldIntegration", "iBankIntegration", "SQLAccountingIntegration", "WMSBCSIntegration", "WebAPI", "BusinessIntelligencePlus", "AutoCountIntegration", "BusinessIntelligencePlusStandard", "BusinessIntelligencePlusEnterprise"}
                If layoutItem.Control.Name = "txt" & moduleName OrElse layoutItem.Control.Name = "dt" & moduleName Then
                    Dim moduleCheck = TryCast(lyMaster.Controls("txt" & moduleName), CheckEdit)
                    If moduleCheck Is Nothing Then Exit For
                    sectionName = moduleCheck.Properties.Caption
                    Exit For
                End If
            Next

            fields.Add(New LicenseField With {
                .Editor = layoutItem.Control,
                .Caption = caption,
                .Section = sectionName
            })
        Next
    End Sub

    ''' <summary>
    ''' The card stack must stay the page's first control, because AddDetailsCard and AddModulesCard
    ''' fetch it as page.Controls(0). AutoSize on a top-docked stack lets the page's AutoScroll show
    ''' scrollbars when the cards grow taller than the page.
    ''' </summary>
    Private Function AddDetailsPage(caption As String) As XtraTabPage
        Dim page As New XtraTabPage With {.Text = caption}
        page.AutoScroll = True
        page.Padding = New Padding(10)
        Dim cardStack As New TableLayoutPanel With {
            .Name = "licenseCardStack",
            .Dock = DockStyle.Top,
            .AutoSize = True,
            .AutoSizeMode = AutoSizeMode.GrowAndShrink,
            .ColumnCount = 1,
            .Margin = Padding.Empty
        }
        cardStack.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        page.Controls.Add(cardStack)
        detailsTabs.TabPages.Add(page)
        Return page
    End Function

    ''' <summary>
    ''' The users card is skipped when there are no fields. Otherwise matching editors go into a
    ''' matrix, and the rest go into a plain card.
    ''' </summary>
    Private Sub AddLicensedUsersCard(page As XtraTabPage, fields As List(Of LicenseField))
        If fields.Count = 0 Then Exit Sub

        Dim typeNames As String() = {"STD", "PRO", "ENT", "LITE"}
        ' Nine names in total: the single accounting count plus Full and Inventory counts for each
        ' of the four types, e.g. txtProductPROInventoryUserCount.
        Dim matrixFieldNames As New HashSet(Of String)(StringComparer.Ordinal) From {"txtProductSTDAccountingUserCount"}
        For Each typeName As String In typeNames
            matrixFieldNames.Add("txtProduct" & typeName & "FullUserCount")
            matrixFieldNames.Add("txtProduct" & typeName & "InventoryUserCount")
        Next

        Dim countFields = fields.Where(Function(field) matrixFieldNames.Contains(field.Editor.Name)).ToList()
        If countFields.Count > 0 Then
            For Each item In countFields
                PrepareCountEditor(item.Editor)
            Next

            Dim countCard As New ServerCard With {
                .Name = "licensedUsersCard",
                .Dock = DockStyle.Top,
                .AutoSize = True,
                .AutoSizeMode = AutoSizeMode.GrowAndShrink,
                .Margin = New Padding(0, 0, 0, 8)
            }
            Dim matrix = ServerPresentation.Table(5)
            matrix.Name = "licensedUsersMatrix"
            matrix.Dock = DockStyle.Top
            matrix.AutoSize = True
            matrix.AutoSizeMode = AutoSizeMode.GrowAndShrink
            matrix.ColumnStyles.Clear()
            ' Column 0 is sized to fit its longest label plus 12 pixels. The four type columns
            ' split the rest evenly.
            matrix.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, TextRenderer.MeasureText("Inventory users", Font).Width + 12))
            For Each typeName As String In typeNames
                matrix.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25))
            Next

            ' PrepareCountEditor has already set a 2+2 vertical margin, so an editor preferring 24
            ' pixels gives 28. Rows are then 30, 24, 28 and 28: title, type headers, full users,
            ' inventory users.
            Dim inputHeight = Math.Max(28, countFields.Max(Function(field) field.Editor.GetPreferredSize(Drawing.Size.Empty).Height + field.Editor.Margin.Vertical))
            matrix.RowCount = 4
            matrix.RowStyles.Add(New RowStyle(SizeType.Absolute, inputHeight + 2))
            matrix.RowStyles.Add(New RowStyle(SizeType.Absolute, inputHeight - 4))
            matrix.RowStyles.Add(New RowStyle(SizeType.Absolute, inputHeight))
            matrix.RowStyles.Add(New RowStyle(SizeType.Absolute, inputHeight))

            Dim appliedLabel = ServerPresentation.Label("Licensed users", True)
            matrix.Controls.Add(appliedLabel, 0, 0)
            ' The title spans columns 0–2, which leaves columns 3 and 4 of the top row for the
            ' Accounting label and its editor.
            matrix.SetColumnSpan(appliedLabel, 3)

            Dim accountingField = countFields.FirstOrDefault(Function(field) field.Editor.Name = "txtProductSTDAccountingUserCount")
            If accountingField IsNot Nothing Then
                Dim accountingLabel = ServerPresentation.Label("Accounting", False)
                accountingLabel.AccessibleDescription = accountingField.Caption
                matrix.Controls.Add(accountingLabel, 3, 0)
                matrix.Controls.Add(accountingField.Editor, 4, 0)
            End If

            matrix.Controls.Add(ServerPresentation.Label("Full users", False), 0, 2)
            matrix.Controls.Add(ServerPresentation.Label("Inventory users", False), 0, 3)

            For typeIndex = 0 To typeNames.Length - 1
                Dim typeName = typeNames(typeIndex)
                Dim header = ServerPresentation.Label(typeName, True)
                header.TextAlign = Drawing.ContentAlignment.MiddleCenter
                matrix.Controls.Add(header, typeIndex + 1, 1)
                For Each userKind In {"Full", "Inventory"}
                    Dim field = countFields.FirstOrDefault(Function(item) item.Editor.Name = "txtProduct" & typeName & userKind & "UserCount")
                    ' A missing count editor leaves its cell empty, so a partial license still
                    ' lines up under the right header.
                    If field IsNot Nothing Then matrix.Controls.Add(field.Editor, typeIndex + 1, If(userKind = "Full", 2, 3))
                Next
            Next

            countCard.Controls.Add(matrix)
            AddDetailsCard(page, countCard)
        End If

        ' Runs even when the matrix is skipped, so non-matrix count editors always get a card.
        AddLicenseCard(page, "Additional licensed users", fields.Except(countFields).ToList())
    End Sub

    Private Sub PrepareCountEditor(editor As Control)
        ' Each editor is detached from lyMaster before it is re-parented into the matrix.
        ServerPresentation.Detach(lyMaster, editor)
        editor.Margin = New Padding(4, 2, 4, 2)
        editor.Font = New Drawing.Font("Segoe UI Semibold", 11.0!, Drawing.FontStyle.Bold)
        Dim valueEdit = TryCast(editor, BaseEdit)
        If valueEdit IsNot Nothing Then
            valueEdit.Tag = "LicenseValue"
            valueEdit.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            valueEdit.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            valueEdit.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        End If
    End Sub

    ''' <summary>
    ''' Every field must be a CheckEdit, otherwise the CType below throws. ApplyDetailsLayout only
    ''' passes check boxes here.
    ''' </summary>
    Private Sub AddModulesCard(page As XtraTabPage, fields As List(Of LicenseField))
        If fields.Count = 0 Then Exit Sub

        Dim moduleCard As New ServerCard With {
            .Name = "licensedModulesCard",
            .Dock = DockStyle.Top,
            .AutoSize = True,
            .AutoSizeMode = AutoSizeMode.GrowAndShrink,
            .Margin = New Padding(0, 0, 0, 8)
        }
        Dim moduleLayout = ServerPresentation.Table(1)
        moduleLayout.Dock = DockStyle.Top
        moduleLayout.AutoSize = True
        moduleLayout.AutoSizeMode = AutoSizeMode.GrowAndShrink
        moduleLayout.RowCount = 2
        moduleLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, Math.Max(28, Font.Height + 12)))
        moduleLayout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        moduleLayout.Controls.Add(ServerPresentation.Label("Packages and modules", True), 0, 0)

        Dim moduleGrid = ServerPresentation.Table(1)
        moduleGrid.Name = "licensedModulesGrid"
        moduleGrid.Dock = DockStyle.Top
        moduleGrid.AutoSize = True
        moduleGrid.AutoSizeMode = AutoSizeMode.GrowAndShrink

        ' Despite its name, desiredColumns holds a column width in pixels: the widest caption plus
        ' 34. A 120-pixel caption gives 154.
        Dim desiredColumns As Integer = 1
        For Each field In fields
            Dim check = CType(field.Editor, CheckEdit)
            ServerPresentation.Detach(lyMaster, check)
            If String.IsNullOrWhiteSpace(check.Properties.Caption) Then check.Properties.Caption = field.Caption
            check.Font = New Drawing.Font("Segoe UI", 9.0!)
            check.Properties.Appearance.Font = check.Font
            check.Margin = New Padding(0, 2, 8, 2)
            desiredColumns = Math.Max(desiredColumns, TextRenderer.MeasureText(check.Properties.Caption, check.Font).Width + 34)
        Next

        Dim currentColumns As Integer = 0
        Dim resizeGrid As EventHandler =
            Sub(grid, args)
                Dim gridPanel = CType(grid, TableLayoutPanel)
                If gridPanel.Width <= 0 Then Exit Sub
                ' Integer division picks how many columns fit, at least one. For example, a
                ' 500-pixel grid with 154-pixel columns gives 3.
                Dim visibleColumns = Math.Max(1, gridPanel.Width \ desiredColumns)
                ' currentColumns lives in the closure, so the grid is rebuilt only when the column
                ' count actually changes, not on every pixel of resize.
                If visibleColumns = currentColumns Then Exit Sub
                currentColumns = visibleColumns
                gridPanel.SuspendLayout()
                gridPanel.Controls.Clear()
                gridPanel.ColumnStyles.Clear()
                gridPanel.RowStyles.Clear()
                gridPanel.ColumnCount = visibleColumns
                For columnIndex = 0 To visibleColumns - 1
                    gridPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, CSng(100 / visibleColumns)))
                Next
                For rowStyleIndex = 0 To CInt(Math.Ceiling(fields.Count / visibleColumns)) - 1
                    gridPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                Next
                Dim index As Integer = 0
                Dim rowIndex As Integer = 0
                For Each field In fields
                    index += 1
                    ' Placement is row-major: with 7 modules and 3 columns, items 1–3 fill row 0,
                    ' 4–6 fill row 1 and 7 starts row 2, matching the Ceiling(7/3)=3 auto-size
                    ' rows added above.
                    gridPanel.Controls.Add(field.Editor, ((index - 1) Mod visibleColumns), rowIndex)
                    If index Mod visibleColumns = 0 Then rowIndex += 1
                Next
                gridPanel.ResumeLayout(True)
            End Sub
        AddHandler moduleGrid.SizeChanged, resizeGrid

        moduleLayout.Controls.Add(moduleGrid, 0, 1)
        moduleCard.Controls.Add(moduleLayout)
        AddDetailsCard(page, moduleCard)

        Dim page1 = CType(page.Controls(0), TableLayoutPanel)
        Dim shownWithPage As Boolean = False
        ' On the card stack's first size change, the grid is laid out once more, so it is measured
        ' against its real width when the page is first shown.
        AddHandler page1.SizeChanged,
            Sub(layout, args)
                If shownWithPage Then Exit Sub
                shownWithPage = True
                CType(moduleGrid, TableLayoutPanel).PerformLayout()
            End Sub

        ' The initial call places the modules right away if the grid already has a width.
        ' Otherwise it exits and waits for the first SizeChanged.
        resizeGrid(moduleGrid, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Each card gets a new auto-size row at index Controls.Count, so cards stack top to bottom in
    ''' the order they are added.
    ''' </summary>
    Private Sub AddDetailsCard(page As XtraTabPage, card As ServerCard)
        Dim cardStack = CType(page.Controls(0), TableLayoutPanel)
        cardStack.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        cardStack.Controls.Add(card, 0, cardStack.Controls.Count)
    End Sub
End Class
