' Fills the manager window's tabs from the database when they are opened, and saves the chosen
' ticket booth as a store setting. When the selected tab changes, one branch runs queries through
' DatabaseHelper.ExecuteQuery and binds the resulting DataTables to that tab's grids, combo boxes
' and grid combo columns. Several tables are shared between a filter combo and a grid column, and
' some get extra 0 and DBNull rows so that an unset value can be shown. The general settings
' branch calls DatabaseHelper.LoadAppSettings first and then copies ReceiptUtilities.Company
' values into the controls. Load errors are logged through ReceiptUtilities.LogException, while
' the save handler writes StoreID into a header-stripped copy of the settings file and then
' rebuilds that file with its header.
Imports App

Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads data only for the tab just selected, by comparing its Name with each tab's Name. Each
    ''' entry into a tab runs its queries again and rebinds, so the grids show fresh rows every
    ''' time.
    ''' </summary>
    Private Sub OnMainTabIndexChanged(ByVal sender As TabControl, ByVal e As System.EventArgs) Handles MainTabs.SelectedIndexChanged
        Try
            ' A selected tab whose Name is empty also loads the user tab's data. If no tab is
            ' selected, SelectedTab is Nothing and reading its Name throws, which the Catch below
            ' logs.
            If sender.SelectedTab.Name = TabUser.Name Or sender.SelectedTab.Name = "" Then

                ' _dataTable is a form field, so the roles table outlives this call. It is
                ' refetched with only Active=1 rows each time the tab is entered.
                _dataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Rolls WHERE Active=1", True, 30, True, True)
                RollIDCol.DataSource = _dataTable
                RollIDCol.DisplayMember = "Topic"
                RollIDCol.ValueMember = "RollID"
                ' A fresh BindingContext gives RollComboBox its own position over the shared
                ' table, so choosing a role here does not move the current row seen by RollIDCol.
                RollComboBox.BindingContext = New BindingContext
                ' This is the same table RollIDCol is bound to, so the blank row shows up in
                ' the grid column as well.
                Dim TmpRow As DataRow = _dataTable.NewRow
                TmpRow("Topic") = ""
                TmpRow("RollID") = DBNull.Value
                _dataTable.Rows.Add(TmpRow)
                RollComboBox.DataSource = _dataTable
                RollComboBox.DisplayMember = "Topic"
                RollComboBox.ValueMember = "RollID"
                ' DBNull matches the blank row just added, so the combo opens on an empty choice
                ' rather than on the first role.
                RollComboBox.SelectedValue = DBNull.Value
                ' The role access grid is hidden again each time the tab is entered.
                DGVRollAccess.Visible = False

                Dim T As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Users", True, 30, True, True)
                DGVUser.DataSource = T

            ElseIf sender.SelectedTab.Name = TabTicketBooth.Name Then

                Dim T As DataTable
                T = DatabaseHelper.ExecuteQuery("SELECT * FROM Ticketbooths", True, 30, True, True)
                DGVTicketbooth.DataSource = T

            ElseIf sender.SelectedTab.Name = TabKiosk.Name Then

                Dim T As DataTable
                T = DatabaseHelper.ExecuteQuery("SELECT * FROM Kiosks", True, 30, True, True)
                DGVKiosk.DataSource = T

            ElseIf sender.SelectedTab.Name = CustomerCategoryTab.Name Then

                Dim T As DataTable
                T = DatabaseHelper.ExecuteQuery("SELECT * FROM CustomerCategories", True, 30, True, True)
                CustomerCategoriesGrid.DataSource = T

            ElseIf sender.SelectedTab.Name = MuseumTab.Name Then

                Dim T As DataTable
                T = DatabaseHelper.ExecuteQuery("SELECT * FROM Museums ORDER BY LayoutIndex", True, 30, True, True)
                DGVMuseum.DataSource = T

            ElseIf sender.SelectedTab.Name = TabReport.Name Then

                ' Unchecking and then checking forces Checked to really change, so its
                ' CheckedChanged handler runs even when the radio was already checked. Setting
                ' True alone would raise nothing in that case.
                MonthlyReportRadio.Checked = False
                MonthlyReportRadio.Checked = True

                Dim T As DataTable
                T = DatabaseHelper.ExecuteQuery("SELECT FullName,CustomerID,CustomerCode FROM Customers ORDER BY FullName", True, 30, True, True)
                CustomerComboBox.DataSource = T
                CustomerComboBox.DisplayMember = "FullName"
                CustomerComboBox.ValueMember = "CustomerID"
                ' This table has no DBNull CustomerID, so the lookup finds no row and the box
                ' starts with nothing selected. The same holds for the other lists below that have
                ' no DBNull row.
                CustomerComboBox.SelectedValue = DBNull.Value

                T = DatabaseHelper.ExecuteQuery("SELECT Topic,MuseumID FROM Museums ORDER BY LayoutIndex", True, 30, True, True)
                CBMuseum.DataSource = T
                CBMuseum.DisplayMember = "Topic"
                CBMuseum.ValueMember = "MuseumID"
                CBMuseum.SelectedValue = DBNull.Value

                ' Only users whose RollID is 2 or 5 are offered in this filter.
                T = DatabaseHelper.ExecuteQuery("SELECT FullName,UserID FROM Users WHERE RollID=2 OR RollID=5 ORDER BY FullName", True, 30, True, True)
                CBUser.DataSource = T
                CBUser.DisplayMember = "FullName"
                CBUser.ValueMember = "UserID"
                CBUser.SelectedValue = DBNull.Value

                T = DatabaseHelper.ExecuteQuery("SELECT InstanceName,KioskID FROM Kiosks ORDER BY InstanceName", True, 30, True, True)
                CBKiosks.DataSource = T
                CBKiosks.DisplayMember = "InstanceName"
                CBKiosks.ValueMember = "KioskID"
                CBKiosks.SelectedValue = DBNull.Value

                T = DatabaseHelper.ExecuteQuery("SELECT Topic,ProvinceID FROM Provinces ORDER BY Topic", True, 30, True, True)
                ProvinceComboBox.DataSource = T
                ProvinceComboBox.DisplayMember = "Topic"
                ProvinceComboBox.ValueMember = "ProvinceID"
                ProvinceComboBox.SelectedValue = DBNull.Value
                ' The province grid column shares this same table object with ProvinceComboBox, so
                ' both list the same rows. Reassigning T afterwards leaves both bindings on this
                ' table.
                ProvinceComboColumn.DataSource = T
                ProvinceComboColumn.DisplayMember = "Topic"
                ProvinceComboColumn.ValueMember = "ProvinceID"

                T = DatabaseHelper.ExecuteQuery("SELECT Topic,CountryID FROM Countries WHERE Active=1 ORDER BY Topic", True, 30, True, True)
                CBCountry.DataSource = T
                CBCountry.DisplayMember = "Topic"
                CBCountry.ValueMember = "CountryID"
                ' CBCountry and the country grid column share this table the same way. Only
                ' countries with Active=1 appear, so an ID belonging to an inactive country has no
                ' matching entry in the list.
                CountryComboColumn.DataSource = T
                CountryComboColumn.DisplayMember = "Topic"
                CountryComboColumn.ValueMember = "CountryID"
                CBCountry.SelectedValue = DBNull.Value

                T = DatabaseHelper.ExecuteQuery("SELECT Topic,CustomerCategoryID FROM CustomerCategories ORDER BY Topic", True, 30, True, True)
                ' Two extra rows go after the sorted categories: a labelled one with ID 0, and a
                ' blank one with DBNull. With them the combos can show both a 0 category and an
                ' unset one, and CBCustomerCategory opens on the blank row.
                Dim TmpRow As DataRow = T.NewRow
                TmpRow("CustomerCategoryID") = 0
                TmpRow("Topic") = "عادی"
                T.Rows.Add(TmpRow)
                TmpRow = T.NewRow
                TmpRow("CustomerCategoryID") = DBNull.Value
                TmpRow("Topic") = ""
                T.Rows.Add(TmpRow)
                CBCustomerCategory.DataSource = T
                CBCustomerCategory.DisplayMember = "Topic"
                CBCustomerCategory.ValueMember = "CustomerCategoryID"
                CBCustomerCategory.SelectedValue = DBNull.Value
                CustomerCategoryComboColumn.DataSource = T
                CustomerCategoryComboColumn.DisplayMember = "Topic"
                CustomerCategoryComboColumn.ValueMember = "CustomerCategoryID"

                T = DatabaseHelper.ExecuteQuery("SELECT PayBillTypeID,Topic FROM PayBillTypes", True, 30, True, True)
                PayBillTypeComboColumn.DataSource = T
                PayBillTypeComboColumn.ValueMember = "PayBillTypeID"
                PayBillTypeComboColumn.DisplayMember = "Topic"

                ' Users and kiosks share one key space: the ID times 10, plus 1 for a user or plus
                ' 2 for a kiosk. UserID 7 becomes 71 and KioskID 7 becomes 72; Mod 10 tells the
                ' two apart, and \ 10 gives back the ID.
                T = DatabaseHelper.ExecuteQuery("SELECT UserID*10+1 AS CashierID_KioskID,FullName AS Topic FROM Users", True, 30, True, True)
                ' Merge adds the kiosk rows into T. Both queries name their columns
                ' CashierID_KioskID and Topic, so the kiosk rows fill the same two columns.
                T.Merge(DatabaseHelper.ExecuteQuery("SELECT KioskID*10+2 AS CashierID_KioskID,InstanceName AS Topic FROM Kiosks", True, 30, True, True))
                ' A 0 row and a DBNull row, both with blank text, let the column show an empty
                ' cell for either value. Under the scheme above, 0 decodes to suffix 0, which is
                ' neither a user nor a kiosk.
                TmpRow = T.NewRow
                TmpRow("CashierID_KioskID") = 0
                TmpRow("Topic") = ""
                T.Rows.Add(TmpRow)
                TmpRow = T.NewRow
                TmpRow("CashierID_KioskID") = DBNull.Value
                TmpRow("Topic") = ""
                T.Rows.Add(TmpRow)
                CashierKioskComboColumn.DataSource = T
                CashierKioskComboColumn.ValueMember = "CashierID_KioskID"
                CashierKioskComboColumn.DisplayMember = "Topic"

                T = DatabaseHelper.ExecuteQuery("SELECT Topic,PartnerCompanyID FROM PartnerCompanies ORDER BY Topic", True, 30, True, True)
                ' These are the same two extra rows as for customer categories: ID 0 with a label,
                ' and a blank DBNull row that CBPartner selects below.
                TmpRow = T.NewRow
                TmpRow("PartnerCompanyID") = 0
                TmpRow("Topic") = "عادی"
                T.Rows.Add(TmpRow)
                TmpRow = T.NewRow
                TmpRow("PartnerCompanyID") = DBNull.Value
                TmpRow("Topic") = ""
                T.Rows.Add(TmpRow)
                CBPartner.DataSource = T
                CBPartner.DisplayMember = "Topic"
                CBPartner.ValueMember = "PartnerCompanyID"
                CBPartner.SelectedValue = DBNull.Value

            ElseIf sender.SelectedTab.Name = GeneralSettingsTab.Name Then

                ' This call runs before any ReceiptUtilities.Company value is read below.
                DatabaseHelper.LoadAppSettings()
                ' Copies holds a count of minutes, which is split into whole hours and the
                ' remaining minutes, so 570 gives 9 and 30. A NumericUpDown throws when given a
                ' value outside its Minimum to Maximum range; the branch then ends in the Catch,
                ' and the remaining controls stay unset.
                NUDInitialHour.Value = ReceiptUtilities.Company.Copies \ 60
                NUDInitialMin.Value = ReceiptUtilities.Company.Copies Mod 60
                ' Margin is split the same way, so 1290 gives 21 and 30.
                NUDFinalHour.Value = ReceiptUtilities.Company.Margin \ 60
                NUDFinalMin.Value = ReceiptUtilities.Company.Margin Mod 60
                HeaderTxt.Text = ReceiptUtilities.Company.HeaderMessage
                HeaderTxt_En.Text = ReceiptUtilities.Company.EnglishHeaderMessage
                FishMessageTxt.Text = ReceiptUtilities.Company.FooterMessage
                FishMessage_EnTxt.Text = ReceiptUtilities.Company.EnglishFooterMessage
                StoreNameTxt.Text = ReceiptUtilities.Company.OwnerName
                StoreName_EnTxt.Text = ReceiptUtilities.Company.EnglishOwnerName
                DepartmentTopicTxt.Text = ReceiptUtilities.Company.MuseumName
                DepartmentTopicTxt_En.Text = ReceiptUtilities.Company.EnglishMuseumName
                MainDepartmentTopicTxt.Text = ReceiptUtilities.Company.Website
                MainDepartmentTopicTxt_En.Text = ReceiptUtilities.Company.Email
                ' Only a True value checks RBGroup; any other value checks RBIndividual.
                If ReceiptUtilities.Company.GroupTicket = True Then
                    RBGroup.Checked = True
                Else
                    RBIndividual.Checked = True
                End If
                If ReceiptUtilities.Company.SingleReceipt = True Then
                    RBTotally.Checked = True
                Else
                    RBSeperately.Checked = True
                End If
                ' Only Large checks RBLarge; every other paper size checks
                ' RBSmall.
                If ReceiptUtilities.Company.PaperScale = ReceiptUtilities.PaperScale.Large Then
                    RBLarge.Checked = True
                Else
                    RBSmall.Checked = True
                End If
                CBTicketSeller.Checked = ReceiptUtilities.Company.HasSeller
                NUDTicketValidation.Value = ReceiptUtilities.Company.ValidityTime
                MaxCountUpDown.Value = ReceiptUtilities.Company.ReprintLimit
                NUDAddedTime.Value = ReceiptUtilities.Company.Sequence
                LogoPic.Image = ReceiptUtilities.Company.LogoImage
                LogoPic2.Image = ReceiptUtilities.Company.SecondaryLogo

                ' The booth list is reloaded on each entry. The preselection below needs
                ' ValueMember to be set first, because SelectedValue looks the value up in that
                ' column.
                CBTicketbooths.DataSource = DatabaseHelper.ExecuteQuery("SELECT TicketboothID,Topic FROM Ticketbooths", True, 30, True, True)
                CBTicketbooths.DisplayMember = "Topic"
                CBTicketbooths.ValueMember = "TicketboothID"
                ' Preselects the booth saved in the settings store; the IDs are tinyint (Byte) and the
                ' lookup compares values of one type.
                CBTicketbooths.SelectedValue = CByte(ReceiptUtilities.Company.StoreID)

            ElseIf sender.SelectedTab.Name = TabProvinceCountry.Name Then

                Dim T As DataTable

                T = DatabaseHelper.ExecuteQuery("SELECT * FROM Provinces ORDER BY ProvinceID", True, 30, True, True)
                DGVProvince.DataSource = T

                T = DatabaseHelper.ExecuteQuery("SELECT * FROM Countries ORDER BY CountryID", True, 30, True, True)
                CountriesGrid.DataSource = T

            ElseIf sender.SelectedTab.Name = TabPartnerCompany.Name Then

                Dim T As DataTable

                T = DatabaseHelper.ExecuteQuery("SELECT * FROM PartnerCompanies ORDER BY PartnerCompanyID", True, 30, True, True)
                PartnerCompaniesGrid.DataSource = T

            ElseIf sender.SelectedTab.Name = Tab_Customer.Name Then

                Dim T As DataTable
                ' The query returns one row per customer. Phone falls back from Mobile to Phone
                ' when Mobile is NULL, and the column named CustomerCategoryID holds the
                ' category's Topic text. BuyTicketCount is 0 for a customer with no factures,
                ' while TotalOrders is NULL for them. Edit and Factures are empty columns with no
                ' data from the database.
                T = DatabaseHelper.ExecuteQuery("SELECT C.CustomerID,C.CustomerCode,C.FullName,C.FatherName,ISNULL(C.Mobile,C.Phone) AS Phone,(SELECT Topic FROM CustomerCategories WHERE CustomerCategoryID=C.CustomerCategoryID) AS CustomerCategoryID,C.ValidityTime,C.PurchaseCeiling,(SELECT COUNT(FactureID) FROM Factures WHERE CustomerID=C.CustomerID) AS BuyTicketCount,(SELECT SUM(Payment) FROM Factures WHERE CustomerID=C.CustomerID) AS TotalOrders,NULL AS [Edit],NULL AS Factures FROM Customers AS C ORDER BY C.FullName", True, 30, True, True)
                DGV_Customer.DataSource = T

            End If
        Catch ex As Exception
            ' Source is overwritten with the handler's label before logging, and the exception is
            ' not rethrown. A failed load therefore leaves bound whatever controls were bound
            ' before the error.
            ex.Source = "MainTabControl_TabIndexChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the selected booth as StoreID. Unlike the tab loader, this handler has no Try, so a
    ''' failed conversion, copy or save reaches the caller.
    ''' </summary>
    Private Sub SaveStoreSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButt.Click

        ' CUShort of Nothing gives 0, so with no booth selected StoreID becomes 0. The in-memory
        ' value is set before anything is written to disk.
        ReceiptUtilities.Company.StoreID = CUShort(CBTicketbooths.SelectedValue)
        ' The settings live in Appett.ASI with a header. The header is stripped into a working
        ' AppSett.mdb, which SaveSettings then writes to, so this copy has to come first.
        ReceiptUtilities.CopyWithoutHeader(AppHost.Application.Info.DirectoryPath & "\Appett.ASI", AppHost.Application.Info.DirectoryPath & "\AppSett.mdb")
        DatabaseHelper.SaveSettings(New String() {"StoreID"}, New String() {CStr(ReceiptUtilities.Company.StoreID)})
        ' The old ASI is deleted only after SaveSettings returns. If the save throws, the original
        ' file is still in place, with a leftover AppSett.mdb beside it.
        ReceiptUtilities.DeleteFilePermanently(AppHost.Application.Info.DirectoryPath & "\Appett.ASI")
        ' The updated database is wrapped with the header again as a new Appett.ASI, and only then
        ' is the working mdb removed.
        ReceiptUtilities.CopyWithHeader(AppHost.Application.Info.DirectoryPath & "\AppSett.mdb", AppHost.Application.Info.DirectoryPath & "\Appett.ASI")
        ReceiptUtilities.DeleteFilePermanently(AppHost.Application.Info.DirectoryPath & "\AppSett.mdb")
        ' A right-to-left message box confirms the save.
        MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "ثبت")

    End Sub

End Class
