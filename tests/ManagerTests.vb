' Manager screen administration: users, role permissions, booths, kiosks, customer
' categories and their museum discounts, museums, provinces and countries, partners, customers,
' receipt settings and this PC's booth. Each test starts the program as Main does, logs in as the
' sample manager (3333) and drives ManagerForm and its dialogs, then reads the database back.
Imports System.Reflection
Imports App
Imports TicketManager

Public Class ManagerTests
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>ResetAll with Main's timer stopped: its database calls would meet the re-creation.</summary>
    Private Shared Sub ResetDatabase(ParamArray settings As String())
        OnUi(Sub() Forms.Main.TickTimer.Enabled = False)
        ResetAll(settings)
    End Sub

    ''' <summary>Main started, Login in start mode as the manager; returns the manager screen.</summary>
    Private Shared Function StartAsManager(Optional reset As Boolean = True) As ManagerForm
        If reset Then ResetDatabase()
        Dim mf As ManagerForm = Nothing
        OnUi(Sub()
                 If Not Forms.Main.Visible Then Forms.Main.Show()
                 ' A restart: the screen of an earlier login closes first (OpenForm would close the
                 ' very instance it is about to show).
                 For Each child In Forms.Main.MdiChildren
                     child.Close()
                 Next
                 Forms.Login.Close()
                 Forms.Login.CloseButton.Visible = False
                 Using New Dialogs(Login())
                     Forms.Login.ShowDialog(Forms.Main)
                 End Using
                 mf = Forms.ManagerForm
             End Sub)
        Assert.True(mf.Visible, "manager screen not open")
        Return mf
    End Function

    ''' <summary>Answers Login (start or verification mode) as the manager, role 3.</summary>
    Private Shared Function Login() As Action(Of Form)
        Return Sub(f)
                   Dim l = CType(f, Login)
                   l.RollComboBox.SelectedValue = CByte(3)
                   l.PasswordTextBox.Text = "3333"
                   l.LoginButton.PerformClick()
               End Sub
    End Function

    ''' <summary>Clicks the grid with the mouse in the middle of a cell (column -1: the row's header).</summary>
    Private Shared Sub ClickAt(g As DataGridView, column As Integer, row As Integer)
        Dim r = g.GetCellDisplayRectangle(column, row, False)
        Dim m As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        For Each e In {"OnMouseDown", "OnMouseClick", "OnMouseUp"}
            GetType(DataGridView).GetMethod(e, Hidden).Invoke(g, {m})
        Next
    End Sub

    ''' <summary>Presses a key on the grid.</summary>
    Private Shared Sub PressKey(g As DataGridView, key As Keys)
        GetType(DataGridView).GetMethod("OnKeyDown", Hidden).Invoke(g, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Clicks a grid's combo cell, opens its list and clicks the item with that text.</summary>
    Private Shared Sub PickInList(g As DataGridView, column As DataGridViewColumn, row As Integer, text As String)
        ClickAt(g, column.Index, row)
        PressKey(g, Keys.F2)
        Dim combo = CType(g.EditingControl, ComboBox)
        combo.DroppedDown = True
        Dim list = CType(GetType(ComboBox).GetField("listbox_ctrl", Hidden).GetValue(combo), Control)
        Dim y = combo.ItemHeight * combo.FindStringExact(text) + combo.ItemHeight \ 2
        GetType(Control).GetMethod("OnMouseUp", Hidden).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 1, 5, y, 0)})
    End Sub

    ''' <summary>
    ''' Types a value into a grid cell (a combo cell: picks the item with that text) and leaves it;
    ''' returns the message boxes shown.
    ''' </summary>
    Private Shared Function TypeCell(g As DataGridView, column As DataGridViewColumn, row As Integer, text As String) As List(Of String)
        Using d As New Dialogs()
            g.CurrentCell = g.Rows(row).Cells(column.Index)
            g.BeginEdit(True)
            g.EditingControl.Text = text
            g.EndEdit()
            Return d.Shown
        End Using
    End Function

    ''' <summary>Answers Mono's open-file dialog with this file.</summary>
    Private Shared Function Choose(file As String) As Action(Of Form)
        Return Sub(f)
                   Dim owner = f.GetType().GetField("owner", Hidden).GetValue(f)
                   CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(owner), ComboBox).Text = file
                   AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
               End Sub
    End Function

    Private Shared Function Png() As String
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "manager-" & Guid.NewGuid.ToString("N") & ".png")
        Using b As New Bitmap(16, 16)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Shared Function Table(g As DataGridView) As DataTable
        Return CType(g.DataSource, DataTable)
    End Function

    ''' <summary>Clicks the Select box of the SelectedPlace rows whose tick differs from the listed PlaceIDs, then OK.</summary>
    Private Shared Function Tick(ParamArray ids As Integer()) As Action(Of Form)
        Return Sub(f)
                   Dim d = CType(f, SelectedPlace)
                   For Each r As DataGridViewRow In d.PlaceGrid.Rows
                       If CBool(r.Cells(d.SelectColumn.Index).Value) <> ids.Contains(CInt(r.Cells(d.PlaceIdColumn.Index).Value)) Then ClickAt(d.PlaceGrid, d.SelectColumn.Index, r.Index)
                   Next
                   d.SaveButton.PerformClick()
               End Sub
    End Function

    Private Shared Function RowOf(g As DataGridView, column As DataGridViewColumn, value As Object) As Integer
        Return g.Rows.Cast(Of DataGridViewRow).First(Function(r) Equals(CStr(r.Cells(column.Index).Value), CStr(value))).Index
    End Function

    <Fact>
    Public Sub EachTabLoadsItsData()
        ResetDatabase("UsePartnersCategories=True")
        Psql("INSERT INTO ""Provinces"" VALUES (1,'تهران',1,NULL,0,0,NULL);INSERT INTO ""Countries"" VALUES (1,'ایران',1,'IR',NULL,1,NULL);INSERT INTO ""PartnerCompanies"" (""Topic"") VALUES ('همکار');INSERT INTO ""Kiosks"" (""InstanceName"",""IP"",""Active"") VALUES ('کیوسک','127.0.0.1',1);INSERT INTO ""Customers"" (""FullName"",""Mobile"") VALUES ('رضا','0912')")
        Dim mf = StartAsManager(reset:=False)
        OnUi(Sub()
                 ' The last row is the blank one kept for a new user.
                 Assert.Equal({"کنترل‌چی", "فروشنده", "مدیر", ""}, Table(mf.DGVUser).Rows.Cast(Of DataRow).Select(Function(r) r("FullName").ToString))
                 For Each t As TabPage In mf.MainTabs.TabPages
                     mf.MainTabs.SelectedTab = t
                 Next
                 Assert.Equal("باجه ۱", mf.DGVTicketbooth.Rows(0).Cells(mf.TopicColTicketbooths.Index).Value)
                 Assert.Equal("کیوسک", mf.DGVKiosk.Rows(0).Cells(mf.InstanceNameKioskCol.Index).Value)
                 Assert.Equal("دانشجو", mf.CustomerCategoriesGrid.Rows(0).Cells(mf.TopicColCustomerCategory.Index).Value)
                 Assert.Equal("موزه ملی", mf.DGVMuseum.Rows(0).Cells(mf.TopicColMuseum.Index).Value)
                 Assert.Equal("تهران", mf.DGVProvince.Rows(0).Cells(mf.TopicColProvince.Index).Value)
                 Assert.Equal("IR", mf.CountriesGrid.Rows(0).Cells(mf.AbbCol.Index).Value)
                 Assert.Equal("همکار", mf.PartnerCompaniesGrid.Rows(0).Cells(mf.TitleColumn.Index).Value)
                 Assert.Equal("0912", mf.DGV_Customer.Rows(0).Cells(mf.MobileColumn.Index).Value)
                 ' The customer screens open from their button cells.
                 Using d As New Dialogs()
                     ClickCell(mf.DGV_Customer, mf.EditCustomerButtonColumn, 0)
                     ClickCell(mf.DGV_Customer, mf.FacturesButtonColumn, 0)
                     Assert.Equal({"AddCustomer", "SelectFactures"}, d.Shown)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub UserIsAddedSavedAndReadBackAfterReopening()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 ' Typed into the blank last row; a role picked in its list without a name is refused at saving.
                 PickInList(mf.DGVUser, mf.RollIDCol, 3, "باجه فروش")
                 Using d As New Dialogs()
                     mf.SaveUsers.PerformClick()
                     Assert.Equal({"نام کامل را وارد کنید!"}, d.Shown)
                 End Using
                 ' The name is typed into the cell clicked after the pick.
                 ClickAt(mf.DGVUser, mf.FullNameCol.Index, 3)
                 TypeCell(mf.DGVUser, mf.DGVUser.CurrentCell.OwningColumn, 3, "فروشنده دوم")
                 Using d As New Dialogs()
                     mf.SaveUsers.PerformClick()
                     Assert.Equal({"تغییرات با موفقیت ثبت شد."}, d.Shown)
                 End Using
             End Sub)
        Assert.Equal("4|2", Psql("SELECT ""UserID"",""RollID"" FROM ""Users"" WHERE ""FullName""='فروشنده دوم'"))
        mf = StartAsManager(reset:=False)
        OnUi(Sub() Assert.Equal(3, RowOf(mf.DGVUser, mf.FullNameCol, "فروشنده دوم")))
    End Sub

    <Fact>
    Public Sub PasswordIsSetThroughChangePassAfterVerification()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 Using d As New Dialogs(Login(), Sub(f)
                                                     Dim c = CType(f, ChangePass)
                                                     c.OldPasswordBox.Text = "2222"
                                                     c.NewPasswordBox.Text = "5555"
                                                     c.RepeatPasswordBox.Text = "5555"
                                                     c.BeginInvoke(Sub() c.SaveButton.PerformClick())
                                                 End Sub)
                     ClickCell(mf.DGVUser, mf.EditCol, RowOf(mf.DGVUser, mf.PersonalIDCol, 2))
                     Assert.Equal({"Login", "ChangePass", "تغییرات با موفقیت ذخیره گردید."}, d.Shown)
                 End Using
             End Sub)
        Assert.Equal(Shell("printf 5555 | iconv -t UTF-16LE | md5sum").Substring(0, 32), Psql("SELECT encode(""PassWord"",'hex') FROM ""Users"" WHERE ""UserID""=2"))
    End Sub

    <Fact>
    Public Sub PlaceAccessIsChosenThroughSelectedPlaceAndAUserIsDeleted()
        ResetDatabase()
        Psql("INSERT INTO ""Ticketbooths"" (""Topic"",""Active"") VALUES ('باجه ۲',1)")
        Dim mf = StartAsManager(reset:=False)
        OnUi(Sub()
                 Using d As New Dialogs(Sub(f)
                                            Dim p = CType(f, SelectedPlace)
                                            ' The seller's stored access (booth 1) comes ticked.
                                            Assert.Equal({True, False}, p.PlaceGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(p.SelectColumn.Index).FormattedValue))
                                            Tick(1, 2)(f)
                                        End Sub)
                     ClickCell(mf.DGVUser, mf.AccessCol, RowOf(mf.DGVUser, mf.PersonalIDCol, 2))
                 End Using
                 ' User 1 by selecting its row and pressing Delete, then user 3 by its delete button.
                 ClickAt(mf.DGVUser, -1, RowOf(mf.DGVUser, mf.PersonalIDCol, 1))
                 PressKey(mf.DGVUser, Keys.Delete)
                 Using New Dialogs(Login())
                     ClickCell(mf.DGVUser, mf.DelCol, RowOf(mf.DGVUser, mf.PersonalIDCol, 3))
                 End Using
                 Using New Dialogs()
                     mf.SaveUsers.PerformClick()
                 End Using
             End Sub)
        Assert.Equal("2|\x0102", Psql("SELECT ""UserID"",""PlaceAccessIDs"" FROM ""Users"" ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub RolePermissionsChangeWhatTheRolesUserSees()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 mf.RollComboBox.SelectedValue = CByte(3)
                 Assert.True(mf.DGVRollAccess.Visible)
                 Dim kiosks = RowOf(mf.DGVRollAccess, mf.ItemIdColumn, 5)
                 Assert.Equal(True, mf.DGVRollAccess.Rows(kiosks).Cells(mf.SelectCol.Index).Value)
                 mf.DGVRollAccess.Rows(kiosks).Cells(mf.SelectCol.Index).Value = False
                 Using New Dialogs(Login())
                     mf.RollButton.PerformClick()
                 End Using
             End Sub)
        ' Item 1 belongs to role 1, so the manager role's list holds the rest.
        Assert.Equal(",2,3,4,6,7,8,9,10,11,12,13,14,15,16,17,18,", Psql("SELECT ""ItemIDs"" FROM ""Rolls"" WHERE ""RollID""=3"))
        mf = StartAsManager(reset:=False)
        OnUi(Sub()
                 Assert.DoesNotContain(mf.TabKiosk, mf.MainTabs.TabPages.Cast(Of TabPage))
                 Assert.Contains(mf.MuseumTab, mf.MainTabs.TabPages.Cast(Of TabPage))
             End Sub)
    End Sub

    <Fact>
    Public Sub BoothIsAddedWithItsCategoriesAndMuseums()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.TabTicketBooth
                 ClickAt(mf.DGVTicketbooth, mf.ActiveColTicketbooths.Index, 1)
                 TypeCell(mf.DGVTicketbooth, mf.TopicColTicketbooths, 1, "باجه ۲")
                 TypeCell(mf.DGVTicketbooth, mf.PlaceColTicketbooths, 1, "در شمالی")
                 Using New Dialogs()
                     mf.SaveTicketbooths.PerformClick()
                 End Using
                 Dim row = RowOf(mf.DGVTicketbooth, mf.TopicColTicketbooths, "باجه ۲")
                 Using New Dialogs(Tick(1))
                     ClickCell(mf.DGVTicketbooth, mf.CustomerCategoriesCol_, row)
                 End Using
                 Using New Dialogs(Tick(1))
                     ClickCell(mf.DGVTicketbooth, mf.MuseumCol_, row)
                 End Using
                 Using New Dialogs()
                     mf.SaveTicketbooths.PerformClick()
                 End Using
             End Sub)
        Assert.Equal("در شمالی|1|\x01|\x01", Psql("SELECT ""Place"",""Active"",""CustomerCategoryIDs"",""MuseumIDs"" FROM ""Ticketbooths"" WHERE ""TicketboothID""=2"))
    End Sub

    <Fact>
    Public Sub KioskIsAddedEditedThroughAddSubscriberAndABadIpIsRefused()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.TabKiosk
                 TypeCell(mf.DGVKiosk, mf.InstanceNameKioskCol, 0, "کیوسک")
                 TypeCell(mf.DGVKiosk, mf.PC_NameCol, 0, "PC1")
                 TypeCell(mf.DGVKiosk, mf.IPCol, 0, "127.0.0.1")
                 Assert.Equal({"قالب وارد شده برای IP صحیح نمی‌باشد!"}, TypeCell(mf.DGVKiosk, mf.IPCol, 0, "10.0.1"))
                 Using New Dialogs()
                     mf.KiosksButton.PerformClick()
                 End Using
             End Sub)
        Assert.Equal("1|کیوسک|PC1|127.0.0.1", Psql("SELECT ""KioskID"",""InstanceName"",""PC_Name"",""IP"" FROM ""Kiosks"""))
        OnUi(Sub()
                 Using d As New Dialogs(Sub(f)
                                            Dim k = CType(f, AddSubscriber)
                                            Assert.Equal("PC1", k.PCNameTxt.Text)
                                            k.InstanceNameTxt.Text = "کیوسک ورودی"
                                            k.IPTxt.Text = "10.0.0.2"
                                            ' Clicked once this answer has returned, so its message box is answered too.
                                            k.BeginInvoke(Sub() k.SaveButt.PerformClick())
                                        End Sub)
                     ClickCell(mf.DGVKiosk, mf.EditColKiosk, 0)
                 End Using
                 Assert.Equal("کیوسک ورودی", mf.DGVKiosk.Rows(0).Cells(mf.InstanceNameKioskCol.Index).Value)
             End Sub)
        Assert.Equal("کیوسک ورودی|10.0.0.2", Psql("SELECT ""InstanceName"",""IP"" FROM ""Kiosks"""))
    End Sub

    <Fact>
    Public Sub CategoryIsAddedWithAMuseumDiscount()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.CustomerCategoryTab
                 Assert.Equal({"درصد باید مثبت باشد!"}, TypeCell(mf.CustomerCategoriesGrid, mf.DiscountPerColCustomerCategoryID, 0, "-5"))
                 ClickAt(mf.CustomerCategoriesGrid, mf.ActiveColCustomerCategoryID.Index, 1)
                 TypeCell(mf.CustomerCategoriesGrid, mf.TopicColCustomerCategory, 1, "سرباز")
                 TypeCell(mf.CustomerCategoriesGrid, mf.DiscountPerColCustomerCategoryID, 1, "10")
                 Using New Dialogs()
                     mf.CustomerCategoriesButton.PerformClick()
                 End Using
                 ' Typed and still in edit when OK is clicked; a discount above the museum's price is
                 ' refused there and the dialog stays open.
                 Using d As New Dialogs(Sub(f)
                                            Dim p = CType(f, SelectedPlace)
                                            For Each discount In {"600000", "100000"}
                                                p.PlaceGrid.CurrentCell = p.PlaceGrid.Rows(0).Cells(p.DiscountColumn.Index)
                                                p.PlaceGrid.BeginEdit(True)
                                                p.PlaceGrid.EditingControl.Text = discount
                                                p.SaveButton.PerformClick()
                                            Next
                                        End Sub)
                     ClickCell(mf.CustomerCategoriesGrid, mf.EditMuseumCol, RowOf(mf.CustomerCategoriesGrid, mf.TopicColCustomerCategory, "سرباز"))
                     Assert.Equal({"SelectedPlace", "تخفیف باید از مبلغ کمتر باشد!", "با موفقیت ثبت شد."}, d.Shown)
                 End Using
             End Sub)
        Assert.Equal("|10.00|1", Psql("SELECT ""DiscountPer"" FROM ""CustomerCategories"" WHERE ""Topic""='دانشجو'") & "|" & Psql("SELECT ""DiscountPer"",""Active"" FROM ""CustomerCategories"" WHERE ""Topic""='سرباز'"))
        Assert.Equal("2|1|100000", Psql("SELECT * FROM ""CustomerCategory_PlaceDiscount"""))
    End Sub

    <Fact>
    Public Sub MuseumWithAnImageIsAddedEditedAndANegativePriceRefused()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.MuseumTab
                 Assert.Equal({"مبلغ باید مثبت باشد!"}, TypeCell(mf.DGVMuseum, mf.PriceColMuseum, 0, "-1"))
                 ' The image cell takes a PNG from the file dialog and stamps LastUpdate; the grid saves it.
                 Using New Dialogs(Choose(Png()))
                     GetType(DataGridView).GetMethod("OnCellContentDoubleClick", Hidden).Invoke(mf.DGVMuseum, {New DataGridViewCellEventArgs(mf.ImageColMuseum.Index, 0)})
                 End Using
                 Using New Dialogs()
                     mf.MuseumsButton.PerformClick()
                 End Using
                 Using d As New Dialogs(Sub(f)
                                            Dim m = CType(f, AddMuseum)
                                            m.TopicTextBox.Text = "کاخ"
                                            m.PriceTextBox.Text = "300000"
                                            m.PriceForeignTextBox.Text = "900000"
                                            m.DiscountTextBox.Text = "0"
                                            m.DiscountForeignTextBox.Text = "0"
                                            m.ActiveCheckBox.Checked = True
                                            m.ProductPictureBox.Image = New Bitmap(8, 8)
                                            m.BeginInvoke(Sub() m.SaveButton.PerformClick())
                                        End Sub, Press("No"))
                     mf.AddMuseumButton.PerformClick()
                 End Using
                 Dim row = RowOf(mf.DGVMuseum, mf.TopicColMuseum, "کاخ")
                 Assert.NotNull(mf.DGVMuseum.Rows(row).Cells(mf.ImageColMuseum.Index).FormattedValue)
                 Using New Dialogs(Sub(f)
                                       Dim m = CType(f, AddMuseum)
                                       Assert.Equal("300,000", m.PriceTextBox.Text)
                                       m.PriceTextBox.Text = "350000"
                                       m.BeginInvoke(Sub() m.SaveButton.PerformClick())
                                   End Sub)
                     ClickCell(mf.DGVMuseum, mf.EditColMuseum, row)
                 End Using
             End Sub)
        Assert.Equal("500000|t|t", Psql("SELECT ""Price"",""Image"" IS NOT NULL,""LastUpdate""<>'140001010000' FROM ""Museums"" WHERE ""MuseumID""=1"))
        Assert.Equal("350000|900000|t|2", Psql("SELECT ""Price"",""Price_Foreign"",""Image"" IS NOT NULL,""LayOutIndex"" FROM ""Museums"" WHERE ""Topic""='کاخ'"))
    End Sub

    <Fact>
    Public Sub ProvincesCountriesAndPartnersAreSaved()
        ResetDatabase("UsePartnersCategories=True")
        Dim mf = StartAsManager(reset:=False)
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.TabProvinceCountry
                 ' A province without its code is refused; its code and a province typed into the blank
                 ' row below it afterwards are both stored by the next save.
                 TypeCell(mf.DGVProvince, mf.TopicColProvince, 0, "تهران")
                 Using d As New Dialogs()
                     mf.SaveProvince.PerformClick()
                     Assert.Equal({"خطا در ثبت تغییرات!"}, d.Shown)
                 End Using
                 TypeCell(mf.DGVProvince, mf.ProvinceIDCol, 0, "1")
                 TypeCell(mf.DGVProvince, mf.ProvinceIDCol, 1, "2")
                 TypeCell(mf.DGVProvince, mf.TopicColProvince, 1, "فارس")
                 TypeCell(mf.CountriesGrid, mf.TicketIdColumn, 0, "1")
                 TypeCell(mf.CountriesGrid, mf.SubjectColumn, 0, "ایران")
                 TypeCell(mf.CountriesGrid, mf.AbbCol, 0, "IR")
                 Using d As New Dialogs()
                     mf.SaveProvince.PerformClick()
                     mf.SaveCountry.PerformClick()
                     mf.MainTabs.SelectedTab = mf.TabPartnerCompany
                     TypeCell(mf.PartnerCompaniesGrid, mf.TitleColumn, 0, "همکار")
                     mf.SavePartnerCompanyButt.PerformClick()
                     Assert.Equal(Enumerable.Repeat("تغییرات با موفقیت ثبت شد.", 3), d.Shown)
                 End Using
             End Sub)
        Assert.Equal("تهران|ایران|IR|همکار" & vbLf & "فارس|ایران|IR|همکار", Psql("SELECT p.""Topic"",c.""Topic"",c.""Abb"",h.""Topic"" FROM ""Provinces"" p,""Countries"" c,""PartnerCompanies"" h ORDER BY p.""ProvinceID"""))
    End Sub

    <Fact>
    Public Sub ReceiptSettingsSurviveARestartAndThisPcIsBoundToABooth()
        Dim mf = StartAsManager()
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.GeneralSettingsTab
                 mf.StoreNameTxt.Text = "موزه‌های ملی" : mf.StoreName_EnTxt.Text = "National Museums"
                 mf.MainDepartmentTopicTxt.Text = "museum.ir" : mf.MainDepartmentTopicTxt_En.Text = "info@museum.ir"
                 mf.HeaderTxt.Text = "خوش آمدید" : mf.FishMessageTxt.Text = "بدرود"
                 mf.NUDInitialHour.Value = 8 : mf.NUDInitialMin.Value = 30 : mf.NUDFinalHour.Value = 17 : mf.NUDFinalMin.Value = 45
                 mf.RBGroup.Checked = True : mf.CBTicketSeller.Checked = True : mf.RBLarge.Checked = True
                 mf.NUDTicketValidation.Value = 7 : mf.NUDAddedTime.Value = 15
                 mf.LogoPic.Image = New Bitmap(8, 8)
                 ' The icon's button (Atach2) fills the icon, not the logo.
                 Using New Dialogs(Choose(Png()))
                     mf.Atach2.PerformClick()
                 End Using
                 Using d As New Dialogs()
                     mf.SaveSetting.PerformClick()
                     mf.CBTicketbooths.SelectedIndex = 0
                     mf.OKButt.PerformClick()
                     Assert.Equal({"تغییرات با موفقیت ثبت شد.", "با موفقیت ثبت شد. "}, d.Shown)
                 End Using
             End Sub)
        Assert.Equal("موزه‌های ملی" & vbTab & "موزه" & vbTab & "museum.ir|خوش آمدید|15|t|t", Psql("SELECT ""HeritageName"",""HeaderTxt"",""AddedTime"",""Ima1"" IS NOT NULL,""Ima2"" IS NOT NULL FROM ""Settings"""))
        ' A restart starts from an empty profile and reads the settings back.
        ReceiptUtilities.Company = New ReceiptUtilities.CompanyProfile
        mf = StartAsManager(reset:=False)
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.GeneralSettingsTab
                 Assert.Equal({"موزه‌های ملی", "National Museums", "museum.ir", "info@museum.ir", "خوش آمدید", "بدرود"}, {mf.StoreNameTxt.Text, mf.StoreName_EnTxt.Text, mf.MainDepartmentTopicTxt.Text, mf.MainDepartmentTopicTxt_En.Text, mf.HeaderTxt.Text, mf.FishMessageTxt.Text})
                 Assert.Equal({8D, 30D, 17D, 45D, 7D, 15D}, {mf.NUDInitialHour.Value, mf.NUDInitialMin.Value, mf.NUDFinalHour.Value, mf.NUDFinalMin.Value, mf.NUDTicketValidation.Value, mf.NUDAddedTime.Value})
                 Assert.True(mf.RBGroup.Checked And mf.CBTicketSeller.Checked And mf.RBLarge.Checked And mf.LogoPic.Image IsNot Nothing)
             End Sub)
        Dim mdb = IO.Path.Combine(BinDir, "bound.mdb")
        ReceiptUtilities.CopyWithoutHeader(IO.Path.Combine(BinDir, "Appett.ASI"), mdb)
        Assert.Equal("1", Shell("sqlite3 '" & mdb & "' ""SELECT SettingValue FROM Settings WHERE SettingName='StoreID'""").Trim())
    End Sub
End Class
