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
        Me.PersonalIDCol = Col(New DataGridViewTextBoxColumn, "PersonalIDCol", "UserID", "کد", True, True)
        Me.FullNameCol = Col(New DataGridViewTextBoxColumn, "FullNameCol", "FullName", "نام کامل")
        Me.TextColumn5 = Col(New DataGridViewTextBoxColumn, "MelliCodeCol", "MelliCode", "کد ملی")
        Me.PassWordCol = Col(New DataGridViewTextBoxColumn, "PassWordCol", "PassWord", "", False)
        Me.RollIDCol = Col(New DataGridViewComboBoxColumn, "RollIDCol", "RollID", "سمت")
        Me.PlaceAccessCol = Col(New DataGridViewButtonColumn, "PlaceAccessCol", "PlaceAccessIDs", "", False)
        Me.AccessCol = BtnCol("AccessCol", "دسترسی مکان")
        Me.DelCol = BtnCol("DelCol", "حذف")
        Me.EditCol = BtnCol("EditCol", "رمز عبور")
        Me.DGVUser = Grid(New DataGridView, "DGVUser", 990, 260, PersonalIDCol, FullNameCol, TextColumn5, PassWordCol, RollIDCol, PlaceAccessCol, AccessCol, DelCol, EditCol)
        Me.DescriptionTextBox2 = New TextBox With {.Name = "TextBox6", .Text = "کاربران", .ReadOnly = True}
        Me.SaveUsers = Btn("SaveUsers", "ثبت کاربران")
        Me.RollNameBox = New TextBox With {.Name = "TextBox9", .Text = "دسترسی سمت‌ها", .ReadOnly = True}
        Me.RollLabel = Lbl("DateLab", "سمت:")
        Me.RollComboBox = New ComboBox With {.Name = "CBRoll", .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.RollButton = Btn("SaveRollAccess", "ثبت دسترسی")
        Me.ItemIdColumn = Col(New DataGridViewTextBoxColumn, "ItemIDCol", "ItemID", "کد", True, True)
        Me.TitleColumn2 = Col(New DataGridViewTextBoxColumn, "TopicCol", "Topic", "دسترسی", True, True)
        Me.SelectCol = Col(New DataGridViewCheckBoxColumn, "SelectCol", "", "انتخاب")
        Me.DGVRollAccess = Grid(New DataGridView, "DGVRollAccess", 600, 250, ItemIdColumn, TitleColumn2, SelectCol)
        DGVRollAccess.AllowUserToAddRows = False
        Me.TabUser = Page(New TabPage, "TabUser", "کاربران", DescriptionTextBox2, DGVUser, SaveUsers, Break(RollNameBox), RollLabel, RollComboBox, RollButton, Break(DGVRollAccess))

        ' Ticket booths.
        Me.TicketboothIDCol = Col(New DataGridViewTextBoxColumn, "TicketboothIDCol", "TicketboothID", "کد", True, True)
        Me.TopicColTicketbooths = Col(New DataGridViewTextBoxColumn, "TopicColTicketbooths", "Topic", "نام")
        Me.PlaceColTicketbooths = Col(New DataGridViewTextBoxColumn, "PlaceColTicketbooths", "Place", "مکان")
        Me.CustomerCategoriesCol = Col(New DataGridViewTextBoxColumn, "CustomerCategoriesCol", "CustomerCategoryIDs", "", False)
        Me.CustomerCategoriesCol_ = BtnCol("CustomerCategoriesCol_", "گونه بازدید کننده")
        Me.MuseumColumn = Col(New DataGridViewTextBoxColumn, "MuseumCol", "MuseumIDs", "", False)
        Me.MuseumCol_ = BtnCol("MuseumCol_", "موزه‌ها")
        Me.ActiveColTicketbooths = Col(New DataGridViewCheckBoxColumn, "ActiveColTicketbooths", "Active", "فعال")
        Me.DGVTicketbooth = Grid(New DataGridView, "DGVTicketbooth", 990, 380, TicketboothIDCol, TopicColTicketbooths, PlaceColTicketbooths, CustomerCategoriesCol, CustomerCategoriesCol_, MuseumColumn, MuseumCol_, ActiveColTicketbooths)
        Me.SaveTicketbooths = Btn("SaveTicketbooths", "ثبت")
        Me.TabTicketBooth = Page(New TabPage, "TabTicketBooth", "باجه‌ها", DGVTicketbooth, SaveTicketbooths)

        ' Kiosks.
        Me.KioskIDCol = Col(New DataGridViewTextBoxColumn, "KioskIDCol", "KioskID", "کد", True, True)
        Me.ProductColumn = Col(New DataGridViewTextBoxColumn, "SettingColKiosk", "Settings", "", False)
        Me.InstanceNameKioskCol = Col(New DataGridViewTextBoxColumn, "InstanceNameKioskCol", "InstanceName", "نام")
        Me.PC_NameCol = Col(New DataGridViewTextBoxColumn, "PC_NameCol", "PC_Name", "نام رایانه")
        Me.IPCol = Col(New DataGridViewTextBoxColumn, "IPCol", "IP", "IP")
        Me.PlaceCOl = Col(New DataGridViewTextBoxColumn, "PlaceCOl", "Place", "مکان")
        Me.MuseumNameColumn = Col(New DataGridViewTextBoxColumn, "MuseumColKiosk", "MuseumIDs", "", False)
        Me.MuseumButtonColumn = BtnCol("MuseumColKiosk_", "موزه‌ها")
        Me.EditColKiosk = BtnCol("EditColKiosk", "ویرایش")
        Me.FlaggedColumn = Col(New DataGridViewCheckBoxColumn, "ActiveKioskCol", "Active", "فعال")
        Me.DGVKiosk = Grid(New DataGridView, "DGVKiosk", 990, 380, KioskIDCol, ProductColumn, InstanceNameKioskCol, PC_NameCol, IPCol, PlaceCOl, MuseumNameColumn, MuseumButtonColumn, EditColKiosk, FlaggedColumn)
        Me.KiosksButton = Btn("SaveKiosks", "ثبت")
        Me.TabKiosk = Page(New TabPage, "TabKiosk", "کیوسک‌ها", DGVKiosk, KiosksButton)

        ' Customer categories.
        Me.CustomerCategoryIDCol = Col(New DataGridViewTextBoxColumn, "CustomerCategoryIDCol", "CustomerCategoryID", "کد", True, True)
        Me.TopicColCustomerCategory = Col(New DataGridViewTextBoxColumn, "TopicColCustomerCategory", "Topic", "نام")
        Me.DiscountPerColCustomerCategoryID = Col(New DataGridViewTextBoxColumn, "DiscountPerColCustomerCategoryID", "DiscountPer", "درصد تخفیف")
        Me.PriorityColumn = Col(New DataGridViewTextBoxColumn, "DiscountColCustomerCategoryID", "Discount", "تخفیف")
        Me.DescriptionColumn2 = Col(New DataGridViewTextBoxColumn, "DesCol", "Description", "توضیحات")
        Me.ActiveColCustomerCategoryID = Col(New DataGridViewCheckBoxColumn, "ActiveColCustomerCategoryID", "Active", "فعال")
        Me.EscalatedColumn2 = Col(New DataGridViewCheckBoxColumn, "ForeignCol", "Foreign", "خارجی")
        Me.EditMuseumCol = BtnCol("EditMuseumCol", "تخفیف موزه‌ها")
        Me.CustomerCategoriesGrid = Grid(New DataGridView, "DGVCustomerCategory", 990, 380, CustomerCategoryIDCol, TopicColCustomerCategory, DiscountPerColCustomerCategoryID, PriorityColumn, DescriptionColumn2, ActiveColCustomerCategoryID, EscalatedColumn2, EditMuseumCol)
        Me.CustomerCategoriesButton = Btn("SaveCustomerCategory", "ثبت")
        Me.CustomerCategoryTab = Page(New TabPage, "TabCustomerCategory", "گونه بازدید کننده", CustomerCategoriesGrid, CustomerCategoriesButton)

        ' Museums.
        Me.MuseumIDCol = Col(New DataGridViewTextBoxColumn, "MuseumIDCol", "MuseumID", "کد", True, True)
        Me.TopicColMuseum = Col(New DataGridViewTextBoxColumn, "TopicColMuseum", "Topic", "نام")
        Me.TopicEnColMuseum = Col(New DataGridViewTextBoxColumn, "TopicEnColMuseum", "Topic_En", "نام لاتین")
        Me.TopicArColMuseum = Col(New DataGridViewTextBoxColumn, "TopicArColMuseum", "Topic_Ar", "نام عربی")
        Me.PriceColMuseum = Col(New DataGridViewTextBoxColumn, "PriceColMuseum", "Price", "مبلغ")
        Me.PriceForeignColMuseum = Col(New DataGridViewTextBoxColumn, "PriceForeignColMuseum", "Price_Foreign", "مبلغ خارجی")
        Me.ActiveColMuseum = Col(New DataGridViewCheckBoxColumn, "ActiveColMuseum", "Active", "فعال")
        Me.ActiveKioskColMuseum = Col(New DataGridViewCheckBoxColumn, "ActiveKioskColMuseum", "ActiveKiosk", "کیوسک")
        Me.SeleCtebleColMuseum = Col(New DataGridViewCheckBoxColumn, "SeleCtebleColMuseum", "Selectable", "قابل انتخاب")
        Me.BestSellingCol = Col(New DataGridViewCheckBoxColumn, "BestSellingCol", "BestSelling", "پرفروش")
        Me.ProposedColMuseum = Col(New DataGridViewCheckBoxColumn, "ProposedColMuseum", "Proposed", "پیشنهادی")
        Me.NotifiedColumn = Col(New DataGridViewCheckBoxColumn, "PrimaryCol", "Primary", "اصلی")
        Me.FlaggedColumn2 = Col(New DataGridViewCheckBoxColumn, "PrimaryKioskCol", "PrimaryKiosk", "اصلی کیوسک")
        Me.DisPerColMuseum = Col(New DataGridViewTextBoxColumn, "DisPerColMuseum", "DiscountPer", "درصد تخفیف")
        Me.DiscountAmountCol = Col(New DataGridViewTextBoxColumn, "DiscountAmountCol", "Discount", "تخفیف")
        Me.DiscountForeignCol = Col(New DataGridViewTextBoxColumn, "DiscountForeignCol", "DiscountForeign", "تخفیف خارجی")
        Me.IntervalTimeCol = Col(New DataGridViewTextBoxColumn, "IntervalTimeCol", "Interval_Time", "فاصله زمانی")
        Me.ImageColMuseum = Col(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}, "ImageColMuseum", "Image", "تصویر")
        Me.WatchersColumn = Col(New DataGridViewTextBoxColumn, "LastUpdateColMuseum", "LastUpdate", "", False)
        Me.LinkColumn = Col(New DataGridViewTextBoxColumn, "LayOutIndexColMuseum", "LayOutIndex", "ترتیب")
        Me.EditColMuseum = BtnCol("EditColMuseum", "ویرایش")
        Me.DesColMuseum = Col(New DataGridViewTextBoxColumn, "DesColMuseum", "Description", "توضیحات")
        Me.DesEnColMuseum = Col(New DataGridViewTextBoxColumn, "DesEnColMuseum", "Description_En", "توضیحات لاتین")
        Me.DesArColMuseum = Col(New DataGridViewTextBoxColumn, "DesArColMuseum", "Description_Ar", "توضیحات عربی")
        Me.TimeLogColumn = Col(New DataGridViewTextBoxColumn, "NetID", "NetID", "NetID")
        Me.DGVMuseum = Grid(New DataGridView, "DGVMuseum", 990, 380, MuseumIDCol, TopicColMuseum, TopicEnColMuseum, TopicArColMuseum, PriceColMuseum, PriceForeignColMuseum, ActiveColMuseum, ActiveKioskColMuseum, SeleCtebleColMuseum, BestSellingCol, ProposedColMuseum, NotifiedColumn, FlaggedColumn2, DisPerColMuseum, DiscountAmountCol, DiscountForeignCol, IntervalTimeCol, ImageColMuseum, WatchersColumn, LinkColumn, EditColMuseum, DesColMuseum, DesEnColMuseum, DesArColMuseum, TimeLogColumn)
        Me.MuseumsButton = Btn("SaveMuseum", "ثبت")
        Me.AddMuseumButton = Btn("AddMuseumButt", "افزودن")
        Me.MuseumTab = Page(New TabPage, "TabMuseum", "موزه‌ها", DGVMuseum, MuseumsButton, AddMuseumButton)

        ' Sales reports: filters on top, the summary below them, the result grids under that.
        Me.MonthlyReportRadio = New RadioButton With {.Name = "NowDayRButt", .Text = "امروز", .AutoSize = True}
        Me.DailyReportRadio = New RadioButton With {.Name = "NowMonthRButt", .Text = "از ابتدای ماه", .AutoSize = True}
        Me.CBToday = Chk("CBToday", "امروز")
        Me.YEARCOMBOS = Cmb("YEARCOMBOS", 60) : Me.MONTHCOMBOS = Cmb("MONTHCOMBOS", 45) : Me.DAYCOMBOS = Cmb("DAYCOMBOS", 45)
        Me.LabFDate3 = Lbl("LabFDate3", "تا")
        Me.YEARCOMBOF = Cmb("YEARCOMBOF", 60) : Me.MONTHCOMBOF = Cmb("MONTHCOMBOF", 45) : Me.DAYCOMBOF = Cmb("DAYCOMBOF", 45)
        Me.Label14 = Lbl("Label14", "/") : Me.Label23 = Lbl("Label23", "/")
        Me.HourI = Num("HourI", 23) : Me.MinI = Num("MinI", 59)
        Me.HourF = Num("HourF", 23) : Me.MinF = Num("MinF", 59)
        Me.LabCBMuseum = Lbl("LabCBMuseum", "موزه:") : Me.CBMuseum = Cmb("CBMuseum", 130)
        Me.LabUser = Lbl("LabUser", "صندوق‌دار:") : Me.CBUser = Cmb("CBUser", 130)
        Me.LabFTime1 = Lbl("LabFTime1", "کیوسک:") : Me.CBKiosks = Cmb("CBKiosks", 130)
        Me.Label25 = Lbl("Label25", "گونه:") : Me.CBCustomerCategory = Cmb("CBCustomerCategory", 130)
        Me.ProvinceComboBox = Cmb("CBProvince", 110) : Me.CBCountry = Cmb("CBCountry", 110)
        Me.CustomerComboBox = Cmb("CB_Customer", 150)
        Me.LbPartner = Lbl("LbPartner", "همکار:") : Me.CBPartner = Cmb("CBPartner", 130)
        Me.CBPay = Chk("CBPay", "پرداخت شده") : Me.CardPaymentCheckBox = Chk("CBPayCard", "کارت")
        Me.CashPaymentCheckBox = Chk("CBPayCash", "نقد") : Me.CBPayNet = Chk("CBPayNet", "اینترنتی")
        Me.CBNotPay = Chk("CBNotPay", "پرداخت نشده") : Me.CancelledCheckBox = Chk("CBCancel", "ابطال")
        Me.CancelRequestCheckBox = Chk("CBCancelRequest", "درخواست ابطال") : Me.CBRefund = Chk("CBRefund", "استرداد")
        Me.CBRefundRequest = Chk("CBRefundRequest", "درخواست استرداد") : Me.CBChangedOrder = Chk("CBChangedOrder", "تغییر یافته")
        Me.CBUsed = Chk("CBUsed", "استفاده شده") : Me.CBUnUsed = Chk("CBUnUsed", "استفاده نشده")
        Me.CBIranian = Chk("CBIranian", "ایرانی") : Me.CBForeign = Chk("CBForeign", "خارجی")
        Me.CBCash = Chk("CBCash", "صندوق") : Me.CBCashierSelect = Chk("CBCashierSelect", "انتخاب صندوق‌دار")
        Me.CBKiosk = Chk("CBKiosk", "کیوسک") : Me.CBKioskSelect = Chk("CBKioskSelect", "انتخاب کیوسک")
        Me.CBNet = Chk("CBNet", "اینترنتی") : Me.ReprintedCheckBox = Chk("ReprintButt", "چاپ مجدد")
        Me.DateFilterCheckBox = Chk("CB_WorkDate", "تاریخ کاری") : Me.CB_I_F = Chk("CB_I_F", "بازه پیوسته")
        Me.CustomerTotalCheckBox = Chk("CB_CustomerTotal", "فقط مشتریان")
        Me.CBTotalReport = Chk("CBTotalReport", "جمع صندوق‌داران") : Me.CBTotalReportCC = Chk("CBTotalReportCC", "جمع گونه‌ها")
        Me.SearchFacture = Btn("SearchFacture", "جستجوی فاکتور") : Me.SearchFullFacture = Btn("SearchFullFacture", "جستجوی اقلام")
        Me.TPriceVal = Num("TPriceVal", 1000000000) : TPriceVal.Width = 100
        Me.Panel3 = Flow(New FlowLayoutPanel With {.Name = "Panel3", .AutoSize = True}, SearchFacture, SearchFullFacture, Cap("مبلغ:"), TPriceVal)
        Me.PrintButt = Btn("PrintButt", "چاپ")
        Dim filters = Flow(New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 205, .AutoScroll = True}, MonthlyReportRadio, DailyReportRadio, CBToday, Cap("از:"), YEARCOMBOS, MONTHCOMBOS, DAYCOMBOS, LabFDate3, YEARCOMBOF, Label14, MONTHCOMBOF, Label23, DAYCOMBOF,
            Cap("ساعت از:"), HourI, MinI, Cap("تا:"), HourF, MinF, Break(LabCBMuseum), CBMuseum, LabUser, CBUser, LabFTime1, CBKiosks,
            Label25, CBCustomerCategory, Break(Cap("استان:")), ProvinceComboBox, Cap("کشور:"), CBCountry, Cap("مشتری:"), CustomerComboBox, LbPartner, CBPartner,
            CBPay, CardPaymentCheckBox, CashPaymentCheckBox, CBPayNet, CBNotPay, CancelledCheckBox, CancelRequestCheckBox, CBRefund, CBRefundRequest, CBChangedOrder, CBUsed, CBUnUsed,
            CBIranian, CBForeign, CBCash, CBCashierSelect, CBKiosk, CBKioskSelect, CBNet, ReprintedCheckBox, DateFilterCheckBox, CB_I_F, CustomerTotalCheckBox, CBTotalReport, CBTotalReportCC, Panel3, PrintButt)

        ' Summary boxes; the Label* captions are the ones the report printout reads.
        Me.Label11 = Lbl("Label11", "فروش:") : Me.TSell = Sum("TSell")
        Me.Label08 = Lbl("Label38", "دریافتی:") : Me.TCash = Sum("TCash")
        Me.Label10 = Lbl("Label10", "تخفیف:") : Me.TDiscount = Sum("TDiscount")
        Me.LbFactorCount = Lbl("LbFactorCount", "تعداد فاکتور:") : Me.TFactureNumber = Sum("TFactureNumber")
        Me.Label12 = Lbl("Label12", "نفر موزه:") : Me.TMuseumNumber = Sum("TMuseumNumber")
        Me.Label02 = Lbl("Label37", "نقد:") : Me.TCashTxt = Sum("TCashTxt")
        Me.Label01 = Lbl("LbCard", "کارت:") : Me.TCardTxt = Sum("TCardTxt")
        Me.Label3 = Lbl("Label3", "پرداخت نشده:") : Me.TnotPayTxt = Sum("TnotPayTxt")
        Me.Label4 = Lbl("Label4", "ابطال:") : Me.TCancelTxt = Sum("TCancelTxt")
        Me.LeftPanel = Flow(New FlowLayoutPanel With {.Name = "Panel1", .Dock = DockStyle.Top, .Height = 64}, Label11, TSell, Label08, TCash, Label10, TDiscount, LbFactorCount, TFactureNumber, Label12, TMuseumNumber,
            Break(Label02), TCashTxt, Label01, TCardTxt, Label3, TnotPayTxt, Label4, TCancelTxt)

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
        Me.MuseumNameCol = Col(New DataGridViewTextBoxColumn, "MuseumNameCol", "MuseumName", "نام موزه")
        Me.NumberColumn = Col(New DataGridViewTextBoxColumn, "NumberCol", "Number", "تعداد")
        Me.UsedNumberColumn = Col(New DataGridViewTextBoxColumn, "UsedNumberCol", "UsedNumber", "تعداد استفاده")
        Me.UsedColumn = Col(New DataGridViewCheckBoxColumn, "UsedCol", "Used", "استفاده شده")
        Me.CheckedDateColumn = Col(New DataGridViewTextBoxColumn, "CheckedDateCol", "CheckedDate", "تاریخ ورود")
        Me.CheckedTimeColumn = Col(New DataGridViewTextBoxColumn, "CheckedTimeCol", "CheckedTime", "ساعت ورود")
        Me.CustomerFullNameColumn = Col(New DataGridViewTextBoxColumn, "CustomerFullNameCol", "CustomerFullName", "مشتری")
        Me.ValidityTimeColumn = Col(New DataGridViewTextBoxColumn, "ValidityTimeCol", "ValidityTime", "اعتبار")
        Me.DGVFacture = Grid(New DataGridView, "DGVFacture", 0, 0, FactureNumberColumn, FactureIdColumn, FactureDateColumn, FactureTimeColumn, NumbersColumn, PricesColumn, DiscountColumn, TotalPriceColumn, CancelColumn, ForeignColumn,
            CountryComboColumn, ProvinceComboColumn, CustomerCategoryComboColumn, PayBillTypeComboColumn, PayCodeColumn, ReprintTimesColumn, CashierKioskComboColumn, MuseumNameCol, NumberColumn, UsedNumberColumn, UsedColumn, CheckedDateColumn, CheckedTimeColumn, CustomerFullNameColumn, ValidityTimeColumn)
        Me.ExportPaymentsButton = Btn("ExportFactureReportButt", "خروجی")
        Me.ChartButtFacture = Btn("ChartButtFacture", "نمودار")
        Me.OrderTab = New TabPage With {.Name = "OrderTab", .Text = "فاکتورها"}
        OrderTab.Controls.Add(DGVFacture)
        OrderTab.Controls.Add(Bar(ExportPaymentsButton, ChartButtFacture))

        Me.SeverityColumn2 = Col(New DataGridViewTextBoxColumn, "MuseumIDColReport", "MuseumID", "", False)
        Me.TopicColReport = Col(New DataGridViewTextBoxColumn, "TopicColReport", "Topic", "نام موزه")
        Me.OrderDateColReport = Col(New DataGridViewTextBoxColumn, "OrderDateColReport", "FactureDate", "تاریخ")
        Me.OrderTimeColReport = Col(New DataGridViewTextBoxColumn, "OrderTimeColReport", "FactureTime", "ساعت")
        Me.PriceColReport = Col(New DataGridViewTextBoxColumn, "PriceColReport", "Price", "مبلغ")
        Me.Price_ForeignColReport = Col(New DataGridViewTextBoxColumn, "Price_ForeignColReport", "Price_Foreign", "مبلغ خارجی")
        Me.DepartmentColumn2 = Col(New DataGridViewTextBoxColumn, "NumberCol_", "Number", "تعداد ایرانی")
        Me.LocationColumn2 = Col(New DataGridViewTextBoxColumn, "NumberForeignCol", "Number_Foreign", "تعداد خارجی")
        Me.ResolutionColumn = Col(New DataGridViewTextBoxColumn, "TPriceCol_Fa", "TPrice", "مبلغ ایرانی")
        Me.WatcherColumn = Col(New DataGridViewTextBoxColumn, "TPriceCol_En", "TPrice_Foreign", "مبلغ خارجی")
        Me.PercentCol_ = Col(New DataGridViewTextBoxColumn, "PercentCol_", "Percent", "درصد")
        Me.DGVReport = Grid(New DataGridView, "DGVReport", 0, 0, SeverityColumn2, TopicColReport, OrderDateColReport, OrderTimeColReport, PriceColReport, Price_ForeignColReport, DepartmentColumn2, LocationColumn2, ResolutionColumn, WatcherColumn, PercentCol_)
        Me.SearchDate = Btn("SearchDate", "جستجو")
        Me.CBDateSeverance = Chk("CBDateSeverance", "به تفکیک تاریخ") : Me.CBTimeSeverance = Chk("CBTimeSeverance", "به تفکیک ساعت")
        Me.BreakdownCheckBox = Chk("CBMuseumSeverance", "به تفکیک موزه")
        Me.ExportDateReportButt = Btn("ExportDateReportButt", "خروجی") : Me.ChartButtDate = Btn("ChartButtDate", "نمودار")
        Me.ChartTypeComboBox = Cmb("CBChartType", 110)
        Me.ChartPanel = New Panel With {.Name = "PanelChart", .Dock = DockStyle.Fill}
        Me.DateReportTab = New TabPage With {.Name = "DateTab", .Text = "تاریخ و موزه"}
        DateReportTab.Controls.Add(DGVReport)
        DateReportTab.Controls.Add(ChartPanel)
        DateReportTab.Controls.Add(Bar(SearchDate, CBDateSeverance, CBTimeSeverance, BreakdownCheckBox, ExportDateReportButt, ChartButtDate, ChartTypeComboBox))
        Me.MainTabs2 = New TabControl With {.Name = "TabControl3", .Dock = DockStyle.Fill, .RightToLeftLayout = True}
        MainTabs2.TabPages.AddRange(New TabPage() {OrderTab, DateReportTab})

        Me.CashierColumn = Col(New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}, "CashierID_UserIDCol", "CashierID_KioskID", "نام")
        Me.TNumberCol = Col(New DataGridViewTextBoxColumn, "TNumberCol", "TNumber", "نفر")
        Me.AssigneeColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn3", "TFactureNumber", "تعداد فاکتور")
        Me.TagsColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn4", "TPrice", "فروش")
        Me.NotesColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn5", "TDiscount", "تخفیف")
        Me.ContactColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn6", "TotalPayment", "دریافتی")
        Me.EmailColumn = Col(New DataGridViewTextBoxColumn, "CashCol", "Cash", "نقد")
        Me.PhoneColumn = Col(New DataGridViewTextBoxColumn, "CardCol", "Card", "کارت")
        Me.DGVTotalReport = Grid(New DataGridView, "DGVTotalReport", 0, 0, CashierColumn, TNumberCol, AssigneeColumn, TagsColumn, NotesColumn, ContactColumn, EmailColumn, PhoneColumn)
        DGVTotalReport.Visible = False
        For Each g As DataGridView In New DataGridView() {DGVFacture, DGVReport, DGVTotalReport}
            g.Dock = DockStyle.Fill : g.ReadOnly = True : g.AllowUserToAddRows = False : g.AllowUserToDeleteRows = False
        Next
        Me.TabReport = New TabPage With {.Name = "TabReport", .Text = "گزارش فروش"}
        TabReport.Controls.AddRange(New Control() {MainTabs2, DGVTotalReport, LeftPanel, filters})

        ' General (receipt) settings.
        Me.StoreNameTxt = Txt("StoreNameTxt") : Me.StoreName_EnTxt = Txt("StoreName_EnTxt")
        Me.DepartmentTopicTxt = Txt("DepartmentTopicTxt") : Me.DepartmentTopicTxt_En = Txt("DepartmentTopicTxt_En")
        Me.MainDepartmentTopicTxt = Txt("MainDepartmentTopicTxt") : Me.MainDepartmentTopicTxt_En = Txt("MainDepartmentTopicTxt_En")
        Me.HeaderTxt = Txt("HeaderTxt") : Me.HeaderTxt_En = Txt("HeaderTxt_En")
        Me.FishMessageTxt = Txt("FishMessageTxt") : Me.FishMessage_EnTxt = Txt("FishMessage_EnTxt")
        Me.NUDInitialHour = Num("NUDInitialHour", 23) : Me.NUDInitialMin = Num("NUDInitialMin", 59)
        Me.NUDFinalHour = Num("NUDFinalHour", 23) : Me.NUDFinalMin = Num("NUDFinalMin", 59)
        Me.NUDTicketValidation = Num("NUDTicketValidation", 255) : Me.MaxCountUpDown = Num("NUDReprintTimes", 255)
        Me.NUDAddedTime = Num("NUDAddedTime", 1440)
        Me.RBIndividual = New RadioButton With {.Name = "RBIndividual", .Text = "بلیت تکی", .AutoSize = True}
        Me.RBGroup = New RadioButton With {.Name = "RBGroup", .Text = "بلیت گروهی", .AutoSize = True}
        Me.RBSeperately = New RadioButton With {.Name = "RBSeperately", .Text = "چاپ جداگانه", .AutoSize = True}
        Me.RBTotally = New RadioButton With {.Name = "RBTotally", .Text = "چاپ یکجا", .AutoSize = True}
        Me.RBLarge = New RadioButton With {.Name = "RBLarge", .Text = "کاغذ بزرگ", .AutoSize = True}
        Me.RBSmall = New RadioButton With {.Name = "RBSmall", .Text = "کاغذ کوچک", .AutoSize = True}
        Me.StatusPanel = Bar(RBSeperately, RBTotally) : StatusPanel.Name = "Panel4"
        Me.FilterPanel = Bar(RBLarge, RBSmall) : FilterPanel.Name = "Panel5"
        For Each p As Panel In New Panel() {StatusPanel, FilterPanel}
            p.Dock = DockStyle.None : p.AutoSize = True
        Next
        Dim ticketPanel As FlowLayoutPanel = Bar(RBIndividual, RBGroup)
        ticketPanel.Dock = DockStyle.None : ticketPanel.AutoSize = True
        Me.CBTicketSeller = Chk("CBTicketSeller", "نام فروشنده روی بلیت")
        Me.LogoPic = Pic("LogoPic") : Me.LogoPic2 = Pic("LogoPic2")
        Me.Atach = Btn("Atach", "انتخاب لوگو") : Me.DelLogo = Btn("DelLogo", "حذف لوگو")
        Me.Atach2 = Btn("Atach2", "انتخاب آیکن") : Me.DelLogo2 = Btn("DelLogo2", "حذف آیکن")
        Me.SaveSetting = Btn("SaveSetting", "ثبت تنظیمات")
        Me.CBTicketbooths = Cmb("CBTicketbooths", 150) : Me.OKButt = Btn("OKButt", "ثبت باجه این رایانه")
        Me.BackupBut = Btn("BackupBut", "پشتیبان‌گیری") : Me.RestoreBut = Btn("RestoreBut", "بازیابی پشتیبان")
        Me.GeneralSettingsTab = Page(New TabPage, "TabSetting", "تنظیمات",
            Cap("نام مجموعه:"), StoreNameTxt, Cap("لاتین:"), StoreName_EnTxt, Break(Cap("نام بخش:")), DepartmentTopicTxt, Cap("لاتین:"), DepartmentTopicTxt_En,
            Break(Cap("نام اصلی:")), MainDepartmentTopicTxt, Cap("لاتین:"), MainDepartmentTopicTxt_En, Break(Cap("سرتیتر:")), HeaderTxt, Cap("لاتین:"), HeaderTxt_En,
            Break(Cap("پیام پایین:")), FishMessageTxt, Cap("لاتین:"), FishMessage_EnTxt,
            Break(Cap("ساعت شروع:")), NUDInitialHour, NUDInitialMin, Cap("ساعت پایان:"), NUDFinalHour, NUDFinalMin,
            Cap("اعتبار بلیت:"), NUDTicketValidation, Cap("دفعات چاپ مجدد:"), MaxCountUpDown, Cap("زمان افزوده:"), NUDAddedTime,
            Break(ticketPanel), StatusPanel, FilterPanel, CBTicketSeller,
            Break(LogoPic), Atach, DelLogo, LogoPic2, Atach2, DelLogo2,
            Break(SaveSetting), Cap("باجه این رایانه:"), CBTicketbooths, OKButt, BackupBut, RestoreBut)

        ' Provinces and countries.
        Me.ProvinceIDCol = Col(New DataGridViewTextBoxColumn, "ProvinceIDCol", "ProvinceID", "کد")
        Me.TopicColProvince = Col(New DataGridViewTextBoxColumn, "TopicColProvince", "Topic", "استان")
        Me.AttachmentIconColumn = Col(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}, "ImageCol", "Image", "تصویر")
        Me.UpdatedColumn2 = Col(New DataGridViewTextBoxColumn, "XCol", "X", "X")
        Me.NotesColumn2 = Col(New DataGridViewTextBoxColumn, "YCol", "Y", "Y")
        Me.ActiveColProvince = Col(New DataGridViewCheckBoxColumn, "ActiveColProvince", "Active", "فعال")
        Me.OwnerColumn = Col(New DataGridViewTextBoxColumn, "LastUpdateColProvince", "LastUpdate", "", False)
        Me.DGVProvince = Grid(New DataGridView, "DGVProvince", 480, 380, ProvinceIDCol, TopicColProvince, AttachmentIconColumn, UpdatedColumn2, NotesColumn2, ActiveColProvince, OwnerColumn)
        Me.TicketIdColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn1", "CountryID", "کد")
        Me.SubjectColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn2", "Topic", "کشور")
        Me.AbbCol = Col(New DataGridViewTextBoxColumn, "AbbCol", "Abb", "اختصار")
        Me.StatusIconColumn = Col(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}, "DataGridViewImageColumn1", "Image", "تصویر")
        Me.ResolvedColumn3 = Col(New DataGridViewCheckBoxColumn, "DataGridViewCheckBoxColumn1", "Active", "فعال")
        Me.EscalatedColumn = Col(New DataGridViewCheckBoxColumn, "ShowCol", "Show", "نمایش")
        Me.DueDateColumn = Col(New DataGridViewTextBoxColumn, "LastUpdateColCountry", "LastUpdate", "", False)
        Me.CountriesGrid = Grid(New DataGridView, "DGVCountry", 480, 380, TicketIdColumn, SubjectColumn, AbbCol, StatusIconColumn, ResolvedColumn3, EscalatedColumn, DueDateColumn)
        Me.SaveProvince = Btn("SaveProvince", "ثبت استان‌ها") : Me.SaveCountry = Btn("SaveCountry", "ثبت کشورها")
        Me.TabProvinceCountry = Page(New TabPage, "TabProvinceCountry", "استان و کشور", DGVProvince, CountriesGrid, Break(SaveProvince), SaveCountry)

        ' Partner companies.
        Me.TicketIdColumn2 = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn9", "PartnerCompanyID", "کد", True, True)
        Me.TitleColumn = Col(New DataGridViewTextBoxColumn, "DataGridViewTextBoxColumn10", "Topic", "نام")
        Me.PartnerCompaniesGrid = Grid(New DataGridView, "DGVPartnerCompany", 600, 380, TicketIdColumn2, TitleColumn)
        Me.SavePartnerCompanyButt = Btn("SavePartnerCompanyButt", "ثبت")
        Me.TabPartnerCompany = Page(New TabPage, "TabPartnerCompany", "شرکت‌های همکار", PartnerCompaniesGrid, SavePartnerCompanyButt)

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
        Me.DGV_Customer = Grid(New DataGridView, "DGV_Customer", 990, 380, CustomerIdColumn, CustomerCodeColumn, FullNameCustomerColumn, FatherNameColumn, BuyTicketCountColumn, TotalOrdersColumn, MobileColumn,
            CustomerCategoryTypeColumn, TicketValidationColumn, PurchaseCeilingColumn, EditCustomerButtonColumn, FacturesButtonColumn)
        DGV_Customer.ReadOnly = True : DGV_Customer.AllowUserToAddRows = False
        Me.ExportExcelCustomerButton = Btn("Butt_ExportExcelCustomer", "خروجی")
        Me.Tab_Customer = Page(New TabPage, "Tab_Customer", "مشتریان", DGV_Customer, ExportExcelCustomerButton)

        ' The editing grids show no new row of their own under Mono (see KeepBlankRow); museums are added with AddMuseumButton.
        For Each g As DataGridView In New DataGridView() {DGVUser, DGVTicketbooth, DGVKiosk, CustomerCategoriesGrid, DGVMuseum, DGVProvince, CountriesGrid, PartnerCompaniesGrid}
            g.AllowUserToAddRows = False
        Next
        Me.MainTabs = New TabControl With {.Name = "MainTabControl", .Dock = DockStyle.Fill, .RightToLeftLayout = True}
        MainTabs.TabPages.AddRange(New TabPage() {TabUser, TabTicketBooth, TabKiosk, CustomerCategoryTab, MuseumTab, TabReport, GeneralSettingsTab, TabProvinceCountry, TabPartnerCompany, Tab_Customer})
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
