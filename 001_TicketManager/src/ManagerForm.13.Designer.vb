Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates every control the code uses once, under its newer field, with the legacy name as
    ''' .Name (the code tests names). Plain layout: one flow panel per tab page.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.SuspendLayout()

        ' Users and role permissions.
        Me.TextColumn3 = Col(New DataGridViewTextBoxColumn, "PersonalIDCol", "UserID", "کد", True, True)
        Me.TextColumn4 = Col(New DataGridViewTextBoxColumn, "FullNameCol", "FullName", "نام کامل")
        Me.TextColumn5 = Col(New DataGridViewTextBoxColumn, "MelliCodeCol", "MelliCode", "کد ملی")
        Me.TextColumn6 = Col(New DataGridViewTextBoxColumn, "PassWordCol", "PassWord", "", False)
        Me.ComboColumn1 = Col(New DataGridViewComboBoxColumn, "RollIDCol", "RollID", "سمت")
        Me.ButtonColumn3 = Col(New DataGridViewButtonColumn, "PlaceAccessCol", "PlaceAccessIDs", "", False)
        Me.ButtonColumn4 = BtnCol("AccessCol", "دسترسی مکان")
        Me.ButtonColumn5 = BtnCol("DelCol", "حذف")
        Me.ButtonColumn6 = BtnCol("EditCol", "رمز عبور")
        Me.AttachmentsGrid = Grid(New DataGridView, "DGVUser", 990, 260, TextColumn3, TextColumn4, TextColumn5, TextColumn6, ComboColumn1, ButtonColumn3, ButtonColumn4, ButtonColumn5, ButtonColumn6)
        Me.DescriptionTextBox2 = New TextBox With {.Name = "TextBox6", .Text = "کاربران", .ReadOnly = True}
        Me.DeleteButton2 = Btn("SaveUsers", "ثبت کاربران")
        Me.RollNameBox = New TextBox With {.Name = "TextBox9", .Text = "دسترسی سمت‌ها", .ReadOnly = True}
        Me.RollLabel = Lbl("DateLab", "سمت:")
        Me.RollComboBox = New ComboBox With {.Name = "CBRoll", .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.RollButton = Btn("SaveRollAccess", "ثبت دسترسی")
        Me.ItemIdColumn = Col(New DataGridViewTextBoxColumn, "ItemIDCol", "ItemID", "کد", True, True)
        Me.TitleColumn2 = Col(New DataGridViewTextBoxColumn, "TopicCol", "Topic", "دسترسی", True, True)
        Me.ResolvedColumn2 = Col(New DataGridViewCheckBoxColumn, "SelectCol", "", "انتخاب")
        Me.ItemsGrid2 = Grid(New DataGridView, "DGVRollAccess", 600, 250, ItemIdColumn, TitleColumn2, ResolvedColumn2)
        ItemsGrid2.AllowUserToAddRows = False
        Me.OverviewTab = Page(New TabPage, "TabUser", "کاربران", DescriptionTextBox2, AttachmentsGrid, DeleteButton2, Break(RollNameBox), RollLabel, RollComboBox, RollButton, Break(ItemsGrid2))

        ' Ticket booths.
        Me.DescriptionColumn = Col(New DataGridViewTextBoxColumn, "TicketboothIDCol", "TicketboothID", "کد", True, True)
        Me.NoteColumn = Col(New DataGridViewTextBoxColumn, "TopicColTicketbooths", "Topic", "نام")
        Me.DateColumn = Col(New DataGridViewTextBoxColumn, "PlaceColTicketbooths", "Place", "مکان")
        Me.TextColumn1 = Col(New DataGridViewTextBoxColumn, "CustomerCategoriesCol", "CustomerCategoryIDs", "", False)
        Me.ButtonColumn1 = BtnCol("CustomerCategoriesCol_", "گونه بازدید کننده")
        Me.MuseumColumn = Col(New DataGridViewTextBoxColumn, "MuseumCol", "MuseumIDs", "", False)
        Me.ButtonColumn2 = BtnCol("MuseumCol_", "موزه‌ها")
        Me.CheckColumn1 = Col(New DataGridViewCheckBoxColumn, "ActiveColTicketbooths", "Active", "فعال")
        Me.HistoryGrid = Grid(New DataGridView, "DGVTicketbooth", 990, 380, DescriptionColumn, NoteColumn, DateColumn, TextColumn1, ButtonColumn1, MuseumColumn, ButtonColumn2, CheckColumn1)
        Me.CloseButton = Btn("SaveTicketbooths", "ثبت")
        Me.DetailsTab2 = Page(New TabPage, "TabTicketBooth", "باجه‌ها", HistoryGrid, CloseButton)

        ' Kiosks.
        Me.TeamColumn = Col(New DataGridViewTextBoxColumn, "KioskIDCol", "KioskID", "کد", True, True)
        Me.ProductColumn = Col(New DataGridViewTextBoxColumn, "SettingColKiosk", "Settings", "", False)
        Me.VersionColumn = Col(New DataGridViewTextBoxColumn, "InstanceNameKioskCol", "InstanceName", "نام")
        Me.LastResponseColumn = Col(New DataGridViewTextBoxColumn, "PC_NameCol", "PC_Name", "نام رایانه")
        Me.ClosedAtColumn = Col(New DataGridViewTextBoxColumn, "IPCol", "IP", "IP")
        Me.ElapsedColumn = Col(New DataGridViewTextBoxColumn, "PlaceCOl", "Place", "مکان")
        Me.MuseumNameColumn = Col(New DataGridViewTextBoxColumn, "MuseumColKiosk", "MuseumIDs", "", False)
        Me.MuseumButtonColumn = BtnCol("MuseumColKiosk_", "موزه‌ها")
        Me.ReopenButtonColumn = BtnCol("EditColKiosk", "ویرایش")
        Me.FlaggedColumn = Col(New DataGridViewCheckBoxColumn, "ActiveKioskCol", "Active", "فعال")
        Me.EntriesGrid = Grid(New DataGridView, "DGVKiosk", 990, 380, TeamColumn, ProductColumn, VersionColumn, LastResponseColumn, ClosedAtColumn, ElapsedColumn, MuseumNameColumn, MuseumButtonColumn, ReopenButtonColumn, FlaggedColumn)
        Me.KiosksButton = Btn("SaveKiosks", "ثبت")
        Me.DetailsTab = Page(New TabPage, "TabKiosk", "کیوسک‌ها", EntriesGrid, KiosksButton)

        ' Customer categories.
        Me.OwnerColumn2 = Col(New DataGridViewTextBoxColumn, "CustomerCategoryIDCol", "CustomerCategoryID", "کد", True, True)
        Me.CreatedColumn = Col(New DataGridViewTextBoxColumn, "TopicColCustomerCategory", "Topic", "نام")
        Me.UpdatedColumn = Col(New DataGridViewTextBoxColumn, "DiscountPerColCustomerCategoryID", "DiscountPer", "درصد تخفیف")
        Me.PriorityColumn = Col(New DataGridViewTextBoxColumn, "DiscountColCustomerCategoryID", "Discount", "تخفیف")
        Me.DescriptionColumn2 = Col(New DataGridViewTextBoxColumn, "DesCol", "Description", "توضیحات")
        Me.ResolvedColumn = Col(New DataGridViewCheckBoxColumn, "ActiveColCustomerCategoryID", "Active", "فعال")
        Me.EscalatedColumn2 = Col(New DataGridViewCheckBoxColumn, "ForeignCol", "Foreign", "خارجی")
        Me.ActionColumn = BtnCol("EditMuseumCol", "تخفیف موزه‌ها")
        Me.CustomerCategoriesGrid = Grid(New DataGridView, "DGVCustomerCategory", 990, 380, OwnerColumn2, CreatedColumn, UpdatedColumn, PriorityColumn, DescriptionColumn2, ResolvedColumn, EscalatedColumn2, ActionColumn)
        Me.CustomerCategoriesButton = Btn("SaveCustomerCategory", "ثبت")
        Me.CustomerCategoryTab = Page(New TabPage, "TabCustomerCategory", "گونه بازدید کننده", CustomerCategoriesGrid, CustomerCategoriesButton)

        ' Museums.
        Me.LocationColumn = Col(New DataGridViewTextBoxColumn, "MuseumIDCol", "MuseumID", "کد", True, True)
        Me.DepartmentColumn = Col(New DataGridViewTextBoxColumn, "TopicColMuseum", "Topic", "نام")
        Me.SeverityColumn = Col(New DataGridViewTextBoxColumn, "TopicEnColMuseum", "Topic_En", "نام لاتین")
        Me.VersionColumn2 = Col(New DataGridViewTextBoxColumn, "TopicArColMuseum", "Topic_Ar", "نام عربی")
        Me.EstimateColumn2 = Col(New DataGridViewTextBoxColumn, "PriceColMuseum", "Price", "مبلغ")
        Me.ResolutionColumn2 = Col(New DataGridViewTextBoxColumn, "PriceForeignColMuseum", "Price_Foreign", "مبلغ خارجی")
        Me.ClosedColumn = Col(New DataGridViewCheckBoxColumn, "ActiveColMuseum", "Active", "فعال")
        Me.ReopenedColumn = Col(New DataGridViewCheckBoxColumn, "ActiveKioskColMuseum", "ActiveKiosk", "کیوسک")
        Me.ArchivedColumn = Col(New DataGridViewCheckBoxColumn, "SeleCtebleColMuseum", "Selectable", "قابل انتخاب")
        Me.BillableColumn = Col(New DataGridViewCheckBoxColumn, "BestSellingCol", "BestSelling", "پرفروش")
        Me.ApprovedColumn = Col(New DataGridViewCheckBoxColumn, "ProposedColMuseum", "Proposed", "پیشنهادی")
        Me.NotifiedColumn = Col(New DataGridViewCheckBoxColumn, "PrimaryCol", "Primary", "اصلی")
        Me.FlaggedColumn2 = Col(New DataGridViewCheckBoxColumn, "PrimaryKioskCol", "PrimaryKiosk", "اصلی کیوسک")
        Me.SubjectColumn2 = Col(New DataGridViewTextBoxColumn, "DisPerColMuseum", "DiscountPer", "درصد تخفیف")
        Me.AttachmentColumn = Col(New DataGridViewTextBoxColumn, "DiscountAmountCol", "Discount", "تخفیف")
        Me.SlaColumn = Col(New DataGridViewTextBoxColumn, "DiscountForeignCol", "DiscountForeign", "تخفیف خارجی")
        Me.ChannelColumn2 = Col(New DataGridViewTextBoxColumn, "IntervalTimeCol", "Interval_Time", "فاصله زمانی")
        Me.AvatarColumn = Col(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}, "ImageColMuseum", "Image", "تصویر")
        Me.WatchersColumn = Col(New DataGridViewTextBoxColumn, "LastUpdateColMuseum", "LastUpdate", "", False)
        Me.LinkColumn = Col(New DataGridViewTextBoxColumn, "LayOutIndexColMuseum", "LayOutIndex", "ترتیب")
        Me.DetailsColumn = BtnCol("EditColMuseum", "ویرایش")
        Me.RatingColumn = Col(New DataGridViewTextBoxColumn, "DesColMuseum", "Description", "توضیحات")
        Me.ReferenceColumn = Col(New DataGridViewTextBoxColumn, "DesEnColMuseum", "Description_En", "توضیحات لاتین")
        Me.HistoryColumn = Col(New DataGridViewTextBoxColumn, "DesArColMuseum", "Description_Ar", "توضیحات عربی")
        Me.TimeLogColumn = Col(New DataGridViewTextBoxColumn, "NetID", "NetID", "NetID")
        Me.ItemsGrid = Grid(New DataGridView, "DGVMuseum", 990, 380, LocationColumn, DepartmentColumn, SeverityColumn, VersionColumn2, EstimateColumn2, ResolutionColumn2, ClosedColumn, ReopenedColumn, ArchivedColumn, BillableColumn, ApprovedColumn, NotifiedColumn, FlaggedColumn2, SubjectColumn2, AttachmentColumn, SlaColumn, ChannelColumn2, AvatarColumn, WatchersColumn, LinkColumn, DetailsColumn, RatingColumn, ReferenceColumn, HistoryColumn, TimeLogColumn)
        Me.MuseumsButton = Btn("SaveMuseum", "ثبت")
        Me.AddMuseumButton = Btn("AddMuseumButt", "افزودن")
        Me.MuseumTab = Page(New TabPage, "TabMuseum", "موزه‌ها", ItemsGrid, MuseumsButton, AddMuseumButton)

        ' Sales reports: filters on top, the summary below them, the result grids under that.
        Me.MonthlyReportRadio = New RadioButton With {.Name = "NowDayRButt", .Text = "امروز", .AutoSize = True}
        Me.DailyReportRadio = New RadioButton With {.Name = "NowMonthRButt", .Text = "از ابتدای ماه", .AutoSize = True}
        Me.CheckBox07 = Chk("CBToday", "امروز")
        Me.ComboBox02 = Cmb("YEARCOMBOS", 60) : Me.ComboBox06 = Cmb("MONTHCOMBOS", 45) : Me.ComboBox04 = Cmb("DAYCOMBOS", 45)
        Me.Label16 = Lbl("LabFDate3", "تا")
        Me.ComboBox01 = Cmb("YEARCOMBOF", 60) : Me.ComboBox05 = Cmb("MONTHCOMBOF", 45) : Me.ComboBox03 = Cmb("DAYCOMBOF", 45)
        Me.Label14 = Lbl("Label14", "/") : Me.Label23 = Lbl("Label23", "/")
        Me.NumericUpDown02 = Num("HourI", 23) : Me.NumericUpDown01 = Num("MinI", 59)
        Me.EndHourUpDown2 = Num("HourF", 23) : Me.EndMinuteUpDown = Num("MinF", 59)
        Me.MuseumLabel = Lbl("LabCBMuseum", "موزه:") : Me.CategoryComboBox = Cmb("CBMuseum", 130)
        Me.DueLabel = Lbl("LabUser", "صندوق‌دار:") : Me.DueCombo = Cmb("CBUser", 130)
        Me.CategoryLabel = Lbl("LabFTime1", "کیوسک:") : Me.CategoryCombo = Cmb("CBKiosks", 130)
        Me.Label25 = Lbl("Label25", "گونه:") : Me.ComboBox08 = Cmb("CBCustomerCategory", 130)
        Me.ProvinceComboBox = Cmb("CBProvince", 110) : Me.ComboBox09 = Cmb("CBCountry", 110)
        Me.CustomerComboBox = Cmb("CB_Customer", 150)
        Me.FilterLabel = Lbl("LbPartner", "همکار:") : Me.FilterComboBox = Cmb("CBPartner", 130)
        Me.MasterCheck = Chk("CBPay", "پرداخت شده") : Me.CardPaymentCheckBox = Chk("CBPayCard", "کارت")
        Me.CashPaymentCheckBox = Chk("CBPayCash", "نقد") : Me.ArchivedCheckBox = Chk("CBPayNet", "اینترنتی")
        Me.CheckBox6 = Chk("CBNotPay", "پرداخت نشده") : Me.CancelledCheckBox = Chk("CBCancel", "ابطال")
        Me.CancelRequestCheckBox = Chk("CBCancelRequest", "درخواست ابطال") : Me.CheckBox12 = Chk("CBRefund", "استرداد")
        Me.CheckBox13 = Chk("CBRefundRequest", "درخواست استرداد") : Me.ActiveCheckBox2 = Chk("CBChangedOrder", "تغییر یافته")
        Me.CheckBox9 = Chk("CBUsed", "استفاده شده") : Me.CheckBox10 = Chk("CBUnUsed", "استفاده نشده")
        Me.CheckBox05 = Chk("CBIranian", "ایرانی") : Me.CheckBox06 = Chk("CBForeign", "خارجی")
        Me.CheckBox4 = Chk("CBCash", "صندوق") : Me.AllTicketsCheck = Chk("CBCashierSelect", "انتخاب صندوق‌دار")
        Me.AssignedCheck = Chk("CBKiosk", "کیوسک") : Me.CheckBox2 = Chk("CBKioskSelect", "انتخاب کیوسک")
        Me.ExclusiveCheck = Chk("CBNet", "اینترنتی") : Me.ReprintedCheckBox = Chk("ReprintButt", "چاپ مجدد")
        Me.DateFilterCheckBox = Chk("CB_WorkDate", "تاریخ کاری") : Me.IfCheckBox = Chk("CB_I_F", "بازه پیوسته")
        Me.CustomerTotalCheckBox = Chk("CB_CustomerTotal", "فقط مشتریان")
        Me.CheckBox1 = Chk("CBTotalReport", "جمع صندوق‌داران") : Me.ArchivedCheck = Chk("CBTotalReportCC", "جمع گونه‌ها")
        Me.BrowseButton = Btn("SearchFacture", "جستجوی فاکتور") : Me.SearchButton = Btn("SearchFullFacture", "جستجوی اقلام")
        Me.DurationUpDown = Num("TPriceVal", 1000000000) : DurationUpDown.Width = 100
        Me.Panel3 = Flow(New FlowLayoutPanel With {.Name = "Panel3", .AutoSize = True}, BrowseButton, SearchButton, Cap("مبلغ:"), DurationUpDown)
        Me.Button1 = Btn("PrintButt", "چاپ")
        Dim filters = Flow(New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 205, .AutoScroll = True}, MonthlyReportRadio, DailyReportRadio, CheckBox07, Cap("از:"), ComboBox02, ComboBox06, ComboBox04, Label16, ComboBox01, Label14, ComboBox05, Label23, ComboBox03,
            Cap("ساعت از:"), NumericUpDown02, NumericUpDown01, Cap("تا:"), EndHourUpDown2, EndMinuteUpDown, Break(MuseumLabel), CategoryComboBox, DueLabel, DueCombo, CategoryLabel, CategoryCombo,
            Label25, ComboBox08, Break(Cap("استان:")), ProvinceComboBox, Cap("کشور:"), ComboBox09, Cap("مشتری:"), CustomerComboBox, FilterLabel, FilterComboBox,
            MasterCheck, CardPaymentCheckBox, CashPaymentCheckBox, ArchivedCheckBox, CheckBox6, CancelledCheckBox, CancelRequestCheckBox, CheckBox12, CheckBox13, ActiveCheckBox2, CheckBox9, CheckBox10,
            CheckBox05, CheckBox06, CheckBox4, AllTicketsCheck, AssignedCheck, CheckBox2, ExclusiveCheck, ReprintedCheckBox, DateFilterCheckBox, IfCheckBox, CustomerTotalCheckBox, CheckBox1, ArchivedCheck, Panel3, Button1)

        ' Summary boxes; the Label* captions are the ones the report printout reads.
        Me.Label11 = Lbl("Label11", "فروش:") : Me.ReferenceTextBox2 = Sum("TSell")
        Me.Label08 = Lbl("Label38", "دریافتی:") : Me.DiscountSummaryTextBox = Sum("TCash")
        Me.Label10 = Lbl("Label10", "تخفیف:") : Me.NumberSummaryTextBox = Sum("TDiscount")
        Me.Label09 = Lbl("LbFactorCount", "تعداد فاکتور:") : Me.PaymentSummaryTextBox = Sum("TFactureNumber")
        Me.Label12 = Lbl("Label12", "نفر موزه:") : Me.NoteTextBox3 = Sum("TMuseumNumber")
        Me.Label02 = Lbl("Label37", "نقد:") : Me.TextBox07 = Sum("TCashTxt")
        Me.Label01 = Lbl("LbCard", "کارت:") : Me.CountSummaryTextBox = Sum("TCardTxt")
        Me.Label3 = Lbl("Label3", "پرداخت نشده:") : Me.ClearableTextBox2 = Sum("TnotPayTxt")
        Me.Label4 = Lbl("Label4", "ابطال:") : Me.ClearableTextBox1 = Sum("TCancelTxt")
        Me.LeftPanel = Flow(New FlowLayoutPanel With {.Name = "Panel1", .Dock = DockStyle.Top, .Height = 64}, Label11, ReferenceTextBox2, Label08, DiscountSummaryTextBox, Label10, NumberSummaryTextBox, Label09, PaymentSummaryTextBox, Label12, NoteTextBox3,
            Break(Label02), TextBox07, Label01, CountSummaryTextBox, Label3, ClearableTextBox2, Label4, ClearableTextBox1)

        Me.FactureNumberColumn = Col(New DataGridViewTextBoxColumn, "FactureNumberCol", "FactureNumber", "شماره فاکتور")
        Me.FactureIdColumn = Col(New DataGridViewTextBoxColumn, "FactureIDCol", "FactureID", "", False)
        Me.FactureDateColumn = Col(New DataGridViewTextBoxColumn, "FactureDateCol", "FactureDate", "تاریخ")
        Me.FactureTimeColumn = Col(New DataGridViewTextBoxColumn, "FactureTimeCol", "FactureTime", "ساعت")
        Me.NumbersColumn = Col(New DataGridViewTextBoxColumn, "NumbersCol", "Number", "تعداد")
        Me.PricesColumn = Col(New DataGridViewTextBoxColumn, "PricesCol", "Prices", "مبلغ")
        Me.DiscountColumn = Col(New DataGridViewTextBoxColumn, "DiscountCol", "Discount", "تخفیف")
        Me.TotalPriceColumn = Col(New DataGridViewTextBoxColumn, "TPriceCol", "TPrice", "مبلغ کل")
        Me.CancelColumn = Col(New DataGridViewCheckBoxColumn, "CancelCol", "Cancel", "ابطال")
        Me.ForeignColumn = Col(New DataGridViewCheckBoxColumn, "ForeignCol_", "Foreign", "خارجی")
        Me.CountryComboColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "CountryIDCol", "CountryID", "کشور")
        Me.ProvinceComboColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "ProvinceIDCol_", "ProvinceID", "استان")
        Me.CustomerCategoryComboColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "CustomerCategoryIDCol_", "CustomerCategoryID", "گونه")
        Me.PayBillTypeComboColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "PayBillTypeIDCol", "PayBillTypeID", "نوع پرداخت")
        Me.PayCodeColumn = Col(New DataGridViewTextBoxColumn, "PayCodeCol", "RRN", "کد پرداخت")
        Me.ReprintTimesColumn = Col(New DataGridViewTextBoxColumn, "ReprintTimesCol", "ReprintTimes", "چاپ مجدد")
        Me.CashierKioskComboColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "CashierID_KioskIDCol", "CashierID_KioskID", "صادرکننده")
        Me.CustomerNameColumn = Col(New DataGridViewTextBoxColumn, "MuseumNameCol", "MuseumName", "نام موزه")
        Me.NumberColumn = Col(New DataGridViewTextBoxColumn, "NumberCol", "Number", "تعداد")
        Me.UsedNumberColumn = Col(New DataGridViewTextBoxColumn, "UsedNumberCol", "UsedNumber", "تعداد استفاده")
        Me.UsedColumn = Col(New DataGridViewCheckBoxColumn, "UsedCol", "Used", "استفاده شده")
        Me.CheckedDateColumn = Col(New DataGridViewTextBoxColumn, "CheckedDateCol", "CheckedDate", "تاریخ ورود")
        Me.CheckedTimeColumn = Col(New DataGridViewTextBoxColumn, "CheckedTimeCol", "CheckedTime", "ساعت ورود")
        Me.CustomerFullNameColumn = Col(New DataGridViewTextBoxColumn, "CustomerFullNameCol", "CustomerFullName", "مشتری")
        Me.ValidityTimeColumn = Col(New DataGridViewTextBoxColumn, "ValidityTimeCol", "ValidityTime", "اعتبار")
        Me.DetailsGrid = Grid(New DataGridView, "DGVFacture", 0, 0, FactureNumberColumn, FactureIdColumn, FactureDateColumn, FactureTimeColumn, NumbersColumn, PricesColumn, DiscountColumn, TotalPriceColumn, CancelColumn, ForeignColumn,
            CountryComboColumn, ProvinceComboColumn, CustomerCategoryComboColumn, PayBillTypeComboColumn, PayCodeColumn, ReprintTimesColumn, CashierKioskComboColumn, CustomerNameColumn, NumberColumn, UsedNumberColumn, UsedColumn, CheckedDateColumn, CheckedTimeColumn, CustomerFullNameColumn, ValidityTimeColumn)
        Me.ExportPaymentsButton = Btn("ExportFactureReportButt", "خروجی")
        Me.ResetButton = Btn("ChartButtFacture", "نمودار")
        Me.ArchiveTab = New TabPage With {.Name = "OrderTab", .Text = "فاکتورها"}
        ArchiveTab.Controls.Add(DetailsGrid)
        ArchiveTab.Controls.Add(Bar(ExportPaymentsButton, ResetButton))

        Me.SeverityColumn2 = Col(New DataGridViewTextBoxColumn, "MuseumIDColReport", "MuseumID", "", False)
        Me.ItemNameColumn = Col(New DataGridViewTextBoxColumn, "TopicColReport", "Topic", "نام موزه")
        Me.TagsColumn2 = Col(New DataGridViewTextBoxColumn, "OrderDateColReport", "FactureDate", "تاریخ")
        Me.HistoryColumn2 = Col(New DataGridViewTextBoxColumn, "OrderTimeColReport", "FactureTime", "ساعت")
        Me.ReferenceColumn2 = Col(New DataGridViewTextBoxColumn, "PriceColReport", "Price", "مبلغ")
        Me.ChannelColumn = Col(New DataGridViewTextBoxColumn, "Price_ForeignColReport", "Price_Foreign", "مبلغ خارجی")
        Me.DepartmentColumn2 = Col(New DataGridViewTextBoxColumn, "NumberCol_", "Number", "تعداد ایرانی")
        Me.LocationColumn2 = Col(New DataGridViewTextBoxColumn, "NumberForeignCol", "Number_Foreign", "تعداد خارجی")
        Me.ResolutionColumn = Col(New DataGridViewTextBoxColumn, "TPriceCol_Fa", "TPrice", "مبلغ ایرانی")
        Me.WatcherColumn = Col(New DataGridViewTextBoxColumn, "TPriceCol_En", "TPrice_Foreign", "مبلغ خارجی")
        Me.EstimateColumn = Col(New DataGridViewTextBoxColumn, "PercentCol_", "Percent", "درصد")
        Me.OrdersGrid = Grid(New DataGridView, "DGVReport", 0, 0, SeverityColumn2, ItemNameColumn, TagsColumn2, HistoryColumn2, ReferenceColumn2, ChannelColumn, DepartmentColumn2, LocationColumn2, ResolutionColumn, WatcherColumn, EstimateColumn)
        Me.SecondaryButton = Btn("SearchDate", "جستجو")
        Me.CheckBox01 = Chk("CBDateSeverance", "به تفکیک تاریخ") : Me.CheckBox02 = Chk("CBTimeSeverance", "به تفکیک ساعت")
        Me.BreakdownCheckBox = Chk("CBMuseumSeverance", "به تفکیک موزه")
        Me.ApplyButton = Btn("ExportDateReportButt", "خروجی") : Me.PrimaryButton = Btn("ChartButtDate", "نمودار")
        Me.ChartTypeComboBox = Cmb("CBChartType", 110)
        Me.ChartPanel = New Panel With {.Name = "PanelChart", .Dock = DockStyle.Fill}
        Me.DateReportTab = New TabPage With {.Name = "DateTab", .Text = "تاریخ و موزه"}
        DateReportTab.Controls.Add(OrdersGrid)
        DateReportTab.Controls.Add(ChartPanel)
        DateReportTab.Controls.Add(Bar(SecondaryButton, CheckBox01, CheckBox02, BreakdownCheckBox, ApplyButton, PrimaryButton, ChartTypeComboBox))
        Me.MainTabs2 = New TabControl With {.Name = "TabControl3", .Dock = DockStyle.Fill, .RightToLeftLayout = True}
        MainTabs2.TabPages.AddRange(New TabPage() {ArchiveTab, DateReportTab})

        Me.CashierColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "CashierID_UserIDCol", "CashierID_KioskID", "نام")
        Me.PersonCountColumn = Col(New DataGridViewTextBoxColumn, "TNumberCol", "TNumber", "نفر")
        Me.AssigneeColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn3", "TFactureNumber", "تعداد فاکتور")
        Me.TagsColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn4", "TPrice", "فروش")
        Me.NotesColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn5", "TDiscount", "تخفیف")
        Me.ContactColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn6", "TotalPayment", "دریافتی")
        Me.EmailColumn = Col(New DataGridViewTextBoxColumn, "CashCol", "Cash", "نقد")
        Me.PhoneColumn = Col(New DataGridViewTextBoxColumn, "CardCol", "Card", "کارت")
        Me.HistoryGrid2 = Grid(New DataGridView, "DGVTotalReport", 0, 0, CashierColumn, PersonCountColumn, AssigneeColumn, TagsColumn, NotesColumn, ContactColumn, EmailColumn, PhoneColumn)
        HistoryGrid2.Visible = False
        For Each g As DataGridView In New DataGridView() {DetailsGrid, OrdersGrid, HistoryGrid2}
            g.Dock = DockStyle.Fill : g.ReadOnly = True : g.AllowUserToAddRows = False : g.AllowUserToDeleteRows = False
        Next
        Me.SettingsTab = New TabPage With {.Name = "TabReport", .Text = "گزارش فروش"}
        SettingsTab.Controls.AddRange(New Control() {MainTabs2, HistoryGrid2, LeftPanel, filters})

        ' General (receipt) settings.
        Me.TitleTextBox = Txt("StoreNameTxt") : Me.DescriptionTextBox = Txt("StoreName_EnTxt")
        Me.SecondValueTextBox = Txt("DepartmentTopicTxt") : Me.FirstValueTextBox = Txt("DepartmentTopicTxt_En")
        Me.EmailTextBox = Txt("MainDepartmentTopicTxt") : Me.DescriptionTextBox3 = Txt("MainDepartmentTopicTxt_En")
        Me.NoteTextBox2 = Txt("HeaderTxt") : Me.DescriptionTextBox4 = Txt("HeaderTxt_En")
        Me.ReferenceTextBox = Txt("FishMessageTxt") : Me.CodeTextBox = Txt("FishMessage_EnTxt")
        Me.EstimateUpDown = Num("NUDInitialHour", 23) : Me.StartMinuteUpDown = Num("NUDInitialMin", 59)
        Me.EndHourUpDown = Num("NUDFinalHour", 23) : Me.EndMinuteUpDown2 = Num("NUDFinalMin", 59)
        Me.MinCountUpDown = Num("NUDTicketValidation", 255) : Me.MaxCountUpDown = Num("NUDReprintTimes", 255)
        Me.PageSizeUpDown = Num("NUDAddedTime", 1440)
        Me.OpenRadioButton2 = New RadioButton With {.Name = "RBIndividual", .Text = "بلیت تکی", .AutoSize = True}
        Me.ClosedRadioButton2 = New RadioButton With {.Name = "RBGroup", .Text = "بلیت گروهی", .AutoSize = True}
        Me.AllRadioButton = New RadioButton With {.Name = "RBSeperately", .Text = "چاپ جداگانه", .AutoSize = True}
        Me.ClosedRadioButton = New RadioButton With {.Name = "RBTotally", .Text = "چاپ یکجا", .AutoSize = True}
        Me.OpenRadioButton = New RadioButton With {.Name = "RBLarge", .Text = "کاغذ بزرگ", .AutoSize = True}
        Me.PendingRadioButton = New RadioButton With {.Name = "RBSmall", .Text = "کاغذ کوچک", .AutoSize = True}
        Me.StatusPanel = Bar(AllRadioButton, ClosedRadioButton) : StatusPanel.Name = "Panel4"
        Me.FilterPanel = Bar(OpenRadioButton, PendingRadioButton) : FilterPanel.Name = "Panel5"
        For Each p As Panel In New Panel() {StatusPanel, FilterPanel}
            p.Dock = DockStyle.None : p.AutoSize = True
        Next
        Dim ticketPanel As FlowLayoutPanel = Bar(OpenRadioButton2, ClosedRadioButton2)
        ticketPanel.Dock = DockStyle.None : ticketPanel.AutoSize = True
        Me.ActiveCheckBox = Chk("CBTicketSeller", "نام فروشنده روی بلیت")
        Me.FirstPictureBox = Pic("LogoPic") : Me.IconPictureBox = Pic("LogoPic2")
        Me.DeleteButton = Btn("Atach", "انتخاب لوگو") : Me.CancelButton = Btn("DelLogo", "حذف لوگو")
        Me.ExportButton = Btn("Atach2", "انتخاب آیکن") : Me.RefreshButton = Btn("DelLogo2", "حذف آیکن")
        Me.SaveButton = Btn("SaveSetting", "ثبت تنظیمات")
        Me.ComboBox2 = Cmb("CBTicketbooths", 150) : Me.Button2 = Btn("OKButt", "ثبت باجه این رایانه")
        Me.CloseButton2 = Btn("BackupBut", "پشتیبان‌گیری") : Me.PrintButton = Btn("RestoreBut", "بازیابی پشتیبان")
        Me.GeneralSettingsTab = Page(New TabPage, "TabSetting", "تنظیمات",
            Cap("نام مجموعه:"), TitleTextBox, Cap("لاتین:"), DescriptionTextBox, Break(Cap("نام بخش:")), SecondValueTextBox, Cap("لاتین:"), FirstValueTextBox,
            Break(Cap("نام اصلی:")), EmailTextBox, Cap("لاتین:"), DescriptionTextBox3, Break(Cap("سرتیتر:")), NoteTextBox2, Cap("لاتین:"), DescriptionTextBox4,
            Break(Cap("پیام پایین:")), ReferenceTextBox, Cap("لاتین:"), CodeTextBox,
            Break(Cap("ساعت شروع:")), EstimateUpDown, StartMinuteUpDown, Cap("ساعت پایان:"), EndHourUpDown, EndMinuteUpDown2,
            Cap("اعتبار بلیت:"), MinCountUpDown, Cap("دفعات چاپ مجدد:"), MaxCountUpDown, Cap("زمان افزوده:"), PageSizeUpDown,
            Break(ticketPanel), StatusPanel, FilterPanel, ActiveCheckBox,
            Break(FirstPictureBox), DeleteButton, CancelButton, IconPictureBox, ExportButton, RefreshButton,
            Break(SaveButton), Cap("باجه این رایانه:"), ComboBox2, Button2, CloseButton2, PrintButton)

        ' Provinces and countries.
        Me.RequesterColumn = Col(New DataGridViewTextBoxColumn, "ProvinceIDCol", "ProvinceID", "کد")
        Me.CategoryColumn = Col(New DataGridViewTextBoxColumn, "TopicColProvince", "Topic", "استان")
        Me.AttachmentIconColumn = Col(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}, "ImageCol", "Image", "تصویر")
        Me.UpdatedColumn2 = Col(New DataGridViewTextBoxColumn, "XCol", "X", "X")
        Me.NotesColumn2 = Col(New DataGridViewTextBoxColumn, "YCol", "Y", "Y")
        Me.SelectColumn = Col(New DataGridViewCheckBoxColumn, "ActiveColProvince", "Active", "فعال")
        Me.OwnerColumn = Col(New DataGridViewTextBoxColumn, "LastUpdateColProvince", "LastUpdate", "", False)
        Me.DataGridView1 = Grid(New DataGridView, "DGVProvince", 480, 380, RequesterColumn, CategoryColumn, AttachmentIconColumn, UpdatedColumn2, NotesColumn2, SelectColumn, OwnerColumn)
        Me.TicketIdColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn1", "CountryID", "کد")
        Me.SubjectColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn2", "Topic", "کشور")
        Me.CreatedColumn2 = Col(New DataGridViewTextBoxColumn, "AbbCol", "Abb", "اختصار")
        Me.StatusIconColumn = Col(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}, "DataGridViewImageColumn1", "Image", "تصویر")
        Me.ResolvedColumn3 = Col(New DataGridViewCheckBoxColumn, "DataGridViewCheckBoxColumn1", "Active", "فعال")
        Me.EscalatedColumn = Col(New DataGridViewCheckBoxColumn, "ShowCol", "Show", "نمایش")
        Me.DueDateColumn = Col(New DataGridViewTextBoxColumn, "LastUpdateColCountry", "LastUpdate", "", False)
        Me.CountriesGrid = Grid(New DataGridView, "DGVCountry", 480, 380, TicketIdColumn, SubjectColumn, CreatedColumn2, StatusIconColumn, ResolvedColumn3, EscalatedColumn, DueDateColumn)
        Me.Button3 = Btn("SaveProvince", "ثبت استان‌ها") : Me.Button4 = Btn("SaveCountry", "ثبت کشورها")
        Me.AdvancedSettingsTab = Page(New TabPage, "TabProvinceCountry", "استان و کشور", DataGridView1, CountriesGrid, Break(Button3), Button4)

        ' Partner companies.
        Me.TicketIdColumn2 = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn9", "PartnerCompanyID", "کد", True, True)
        Me.TitleColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn10", "Topic", "نام")
        Me.PartnerCompaniesGrid = Grid(New DataGridView, "DGVPartnerCompany", 600, 380, TicketIdColumn2, TitleColumn)
        Me.ConfirmButton = Btn("SavePartnerCompanyButt", "ثبت")
        Me.DetailsTabPage = Page(New TabPage, "TabPartnerCompany", "شرکت‌های همکار", PartnerCompaniesGrid, ConfirmButton)

        ' Customers.
        Me.CustomerIdColumn = Col(New DataGridViewTextBoxColumn, "CustomerIDCol", "CustomerID", "", False)
        Me.CustomerCodeColumn = Col(New DataGridViewTextBoxColumn, "CustomerCodeCol", "CustomerCode", "کد مشتری")
        Me.FullNameCustomerColumn = Col(New DataGridViewTextBoxColumn, "FullName_Col_Customer", "FullName", "نام کامل")
        Me.FatherNameColumn = Col(New DataGridViewTextBoxColumn, "FatherNameCol", "FatherName", "نام پدر")
        Me.BuyTicketCountColumn = Col(New DataGridViewTextBoxColumn, "BuyTicketCountCol", "BuyTicketCount", "تعداد خرید")
        Me.TotalOrdersColumn = Col(New DataGridViewTextBoxColumn, "TotalOrdersCol", "TotalOrders", "جمع خرید")
        Me.MobileColumn = Col(New DataGridViewTextBoxColumn, "MobileCol", "Phone", "تلفن")
        Me.CustomerCategoryTypeColumn = Col(New DataGridViewTextBoxColumn, "CustomerCategoryTypeIDCol", "CustomerCategoryID", "گونه")
        Me.TicketValidationColumn = Col(New DataGridViewTextBoxColumn, "TicketValidation_Col", "ValidityTime", "اعتبار")
        Me.PurchaseCeilingColumn = Col(New DataGridViewTextBoxColumn, "PurchaseCeilingCol", "PurchaseCeiling", "سقف خرید")
        Me.EditCustomerButtonColumn = BtnCol("EditCol_Customer", "ویرایش") : EditCustomerButtonColumn.DataPropertyName = "Edit"
        Me.FacturesButtonColumn = BtnCol("FacturesCol", "فاکتورها") : FacturesButtonColumn.DataPropertyName = "Factures"
        Me.AttachmentGrid = Grid(New DataGridView, "DGV_Customer", 990, 380, CustomerIdColumn, CustomerCodeColumn, FullNameCustomerColumn, FatherNameColumn, BuyTicketCountColumn, TotalOrdersColumn, MobileColumn,
            CustomerCategoryTypeColumn, TicketValidationColumn, PurchaseCeilingColumn, EditCustomerButtonColumn, FacturesButtonColumn)
        AttachmentGrid.ReadOnly = True : AttachmentGrid.AllowUserToAddRows = False
        Me.ExportExcelCustomerButton = Btn("Butt_ExportExcelCustomer", "خروجی")
        Me.SummaryTabPage = Page(New TabPage, "Tab_Customer", "مشتریان", AttachmentGrid, ExportExcelCustomerButton)

        ' The editing grids show no new row of their own under Mono (see KeepBlankRow); museums are added with AddMuseumButton.
        For Each g As DataGridView In New DataGridView() {AttachmentsGrid, HistoryGrid, EntriesGrid, CustomerCategoriesGrid, ItemsGrid, DataGridView1, CountriesGrid, PartnerCompaniesGrid}
            g.AllowUserToAddRows = False
        Next
        Me.MainTabs = New TabControl With {.Name = "MainTabControl", .Dock = DockStyle.Fill, .RightToLeftLayout = True}
        MainTabs.TabPages.AddRange(New TabPage() {OverviewTab, DetailsTab2, DetailsTab, CustomerCategoryTab, MuseumTab, SettingsTab, GeneralSettingsTab, AdvancedSettingsTab, DetailsTabPage, SummaryTabPage})
        Me.Controls.Add(MainTabs)
        Me.ClientSize = New Size(1016, 700)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.RightToLeft = RightToLeft.Yes
        Me.Name = "ManagerForm"
        Me.Text = "ManagerForm"
        Me.ResumeLayout(False)
    End Sub

    Private Shared Function Page(ByVal tab As TabPage, ByVal name As String, ByVal text As String, ByVal ParamArray items As Control()) As TabPage
        tab.Name = name : tab.Text = text
        tab.Controls.Add(Flow(New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}, items))
        Return tab
    End Function

    ''' <summary>
    ''' Fills a flow panel right to left, as a right-to-left reader reads a caption and then its
    ''' control (under Mono a flow panel does not mirror for the form's RightToLeft).
    ''' </summary>
    Private Shared Function Flow(ByVal panel As FlowLayoutPanel, ByVal ParamArray items As Control()) As FlowLayoutPanel
        panel.FlowDirection = FlowDirection.RightToLeft
        panel.Controls.AddRange(items)
        For i As Integer = 1 To items.Length - 1
            panel.SetFlowBreak(items(i - 1), Equals(items(i).Tag, "break"))
        Next
        Return panel
    End Function

    ''' <summary>Starts a new line in the flow before this control.</summary>
    Private Shared Function Break(ByVal c As Control) As Control
        c.Tag = "break"
        Return c
    End Function

    Private Shared Function Bar(ByVal ParamArray items As Control()) As FlowLayoutPanel
        Return Flow(New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}, items)
    End Function

    Private Shared Function Grid(ByVal g As DataGridView, ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal ParamArray cols As DataGridViewColumn()) As DataGridView
        g.Name = name : g.Size = New Size(width, height) : g.AutoGenerateColumns = False
        g.Columns.AddRange(cols)
        Return g
    End Function

    Private Shared Function Col(Of T As DataGridViewColumn)(ByVal c As T, ByVal name As String, ByVal dataProperty As String, ByVal header As String, Optional ByVal visible As Boolean = True, Optional ByVal locked As Boolean = False) As T
        c.Name = name : c.DataPropertyName = dataProperty : c.HeaderText = header : c.Visible = visible : c.ReadOnly = locked
        Return c
    End Function

    Private Shared Function BtnCol(ByVal name As String, ByVal text As String) As DataGridViewButtonColumn
        Return Col(New DataGridViewButtonColumn With {.Text = text, .UseColumnTextForButtonValue = True}, name, "", text)
    End Function

    Private Shared Function Btn(ByVal name As String, ByVal text As String) As Button
        Return New Button With {.Name = name, .Text = text, .AutoSize = True}
    End Function

    Private Shared Function Chk(ByVal name As String, ByVal text As String) As CheckBox
        Return New CheckBox With {.Name = name, .Text = text, .AutoSize = True}
    End Function

    Private Shared Function Lbl(ByVal name As String, ByVal text As String) As Label
        Return New Label With {.Name = name, .Text = text, .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    End Function

    Private Shared Function Cap(ByVal text As String) As Label
        Return Lbl("", text)
    End Function

    Private Shared Function Cmb(ByVal name As String, ByVal width As Integer) As ComboBox
        Return New ComboBox With {.Name = name, .Width = width}
    End Function

    Private Shared Function Num(ByVal name As String, ByVal maximum As Integer) As NumericUpDown
        ' Left to right: under Mono a right-to-left box draws no number. Mono's box also takes the
        ' first typed change for one of its own until its text has changed once, so it goes to 1 and
        ' back to 0 here; a number typed over a stored 0 is then kept.
        Dim n As New NumericUpDown With {.Name = name, .Maximum = maximum, .Width = 55, .RightToLeft = RightToLeft.No, .Value = 1}
        n.Value = 0
        Return n
    End Function

    Private Shared Function Txt(ByVal name As String) As TextBox
        Return New TextBox With {.Name = name, .Width = 330}
    End Function

    Private Shared Function Sum(ByVal name As String) As TextBox
        Return New TextBox With {.Name = name, .Width = 80, .ReadOnly = True}
    End Function

    Private Shared Function Pic(ByVal name As String) As PictureBox
        Return New PictureBox With {.Name = name, .Size = New Size(125, 100), .SizeMode = PictureBoxSizeMode.Zoom, .BorderStyle = BorderStyle.FixedSingle}
    End Function
End Class
