Partial Class AddCustomer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.FirstNameTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.MobileTextBox = New System.Windows.Forms.TextBox()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.AddressTextBox = New System.Windows.Forms.TextBox()
        Me.PostcodeLabel = New System.Windows.Forms.Label()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.EmailLabel2 = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TelNumbersGrid = New System.Windows.Forms.DataGridView()
        Me.DescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeleteButtonColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.AgeTextBox = New System.Windows.Forms.TextBox()
        Me.AgeLabel = New System.Windows.Forms.Label()
        Me.CustomerCodeTextBox = New System.Windows.Forms.TextBox()
        Me.DiscountNumeric = New System.Windows.Forms.NumericUpDown()
        Me.QuantityLabel = New System.Windows.Forms.Label()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.SearchLabel = New System.Windows.Forms.Label()
        Me.OptionOneCheckBox = New System.Windows.Forms.CheckBox()
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionThreeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ConsentCheckBox = New System.Windows.Forms.CheckBox()
        Me.CityTextBox = New System.Windows.Forms.TextBox()
        Me.StateTextBox = New System.Windows.Forms.TextBox()
        Me.CountryTextBox = New System.Windows.Forms.TextBox()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.StateLabel = New System.Windows.Forms.Label()
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.CompanyLabel = New System.Windows.Forms.Label()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.FirstIndexComboBox = New System.Windows.Forms.ComboBox()
        Me.GenderLabel = New System.Windows.Forms.Label()
        Me.GenderComboBox = New System.Windows.Forms.ComboBox()
        Me.FirstItemComboBox = New System.Windows.Forms.ComboBox()
        Me.SecondItemComboBox = New System.Windows.Forms.ComboBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.DiscountUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DiscountPercentTextBox2 = New System.Windows.Forms.TextBox()
        Me.EmergencyContactLabel = New System.Windows.Forms.Label()
        Me.FirstNumberTextBox = New System.Windows.Forms.TextBox()
        Me.MiddleNameLabel = New System.Windows.Forms.Label()
        Me.DiscountPercentTextBox = New System.Windows.Forms.TextBox()
        Me.ReferralLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.ZipLabel = New System.Windows.Forms.Label()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.InsuranceCodeLabel = New System.Windows.Forms.Label()
        Me.InsuranceCodeTextBox = New System.Windows.Forms.TextBox()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.DescriptionPanel = New System.Windows.Forms.Panel()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.CustomerCategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.ValidityTimeLabel = New System.Windows.Forms.Label()
        Me.RankNumeric = New System.Windows.Forms.NumericUpDown()
        Me.PercentLabel = New System.Windows.Forms.Label()
        Me.PurchaseCeilingTextBox = New System.Windows.Forms.TextBox()
        Me.PurchaseCeilingLabel = New System.Windows.Forms.Label()
        CType(Me.TelNumbersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiscountNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiscountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DescriptionPanel.SuspendLayout()
        CType(Me.RankNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SaveButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SaveButton.Location = New System.Drawing.Point(15, 633)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SaveButton.Name = "SaveButt"
        Me.SaveButton.Size = New System.Drawing.Size(487, 47)
        Me.SaveButton.TabIndex = 25
        Me.SaveButton.Text = "ذخیره"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(51, 7)
        Me.TitleLabel.Name = "Label2"
        Me.TitleLabel.Size = New System.Drawing.Size(55, 24)
        Me.TitleLabel.TabIndex = 6
        Me.TitleLabel.Text = "نام کامل:"
        '
        'FirstNameTextBox
        '
        Me.FirstNameTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FirstNameTextBox.Location = New System.Drawing.Point(108, 7)
        Me.FirstNameTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FirstNameTextBox.MaxLength = 50
        Me.FirstNameTextBox.Name = "FullNameTxt"
        Me.FirstNameTextBox.Size = New System.Drawing.Size(137, 31)
        Me.FirstNameTextBox.TabIndex = 1
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PhoneTextBox.Location = New System.Drawing.Point(108, 100)
        Me.PhoneTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PhoneTextBox.MaxLength = 11
        Me.PhoneTextBox.Name = "PhoneTxt"
        Me.PhoneTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PhoneTextBox.Size = New System.Drawing.Size(137, 31)
        Me.PhoneTextBox.TabIndex = 3
        '
        'MobileTextBox
        '
        Me.MobileTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.MobileTextBox.Location = New System.Drawing.Point(108, 69)
        Me.MobileTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MobileTextBox.MaxLength = 11
        Me.MobileTextBox.Name = "MobileTxt"
        Me.MobileTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MobileTextBox.Size = New System.Drawing.Size(137, 31)
        Me.MobileTextBox.TabIndex = 2
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.AddressLabel.Location = New System.Drawing.Point(71, 101)
        Me.AddressLabel.Name = "Label7"
        Me.AddressLabel.Size = New System.Drawing.Size(35, 24)
        Me.AddressLabel.TabIndex = 414
        Me.AddressLabel.Text = "تلفن:"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.NameLabel.Location = New System.Drawing.Point(67, 72)
        Me.NameLabel.Name = "Label4"
        Me.NameLabel.Size = New System.Drawing.Size(39, 24)
        Me.NameLabel.TabIndex = 413
        Me.NameLabel.Text = "همراه:"
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Font = New System.Drawing.Font("B Nazanin", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.AddressTextBox.Location = New System.Drawing.Point(108, 286)
        Me.AddressTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AddressTextBox.MaxLength = 250
        Me.AddressTextBox.Multiline = True
        Me.AddressTextBox.Name = "AddressTxt"
        Me.AddressTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AddressTextBox.Size = New System.Drawing.Size(137, 101)
        Me.AddressTextBox.TabIndex = 5
        '
        'PostcodeLabel
        '
        Me.PostcodeLabel.AutoSize = True
        Me.PostcodeLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PostcodeLabel.Location = New System.Drawing.Point(64, 289)
        Me.PostcodeLabel.Name = "Label1"
        Me.PostcodeLabel.Size = New System.Drawing.Size(42, 24)
        Me.PostcodeLabel.TabIndex = 418
        Me.PostcodeLabel.Text = "آدرس:"
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PhoneLabel.ForeColor = System.Drawing.Color.Red
        Me.PhoneLabel.Location = New System.Drawing.Point(240, 6)
        Me.PhoneLabel.Name = "Label5"
        Me.PhoneLabel.Size = New System.Drawing.Size(26, 29)
        Me.PhoneLabel.TabIndex = 420
        Me.PhoneLabel.Text = "*"
        '
        'EmailLabel2
        '
        Me.EmailLabel2.AutoSize = True
        Me.EmailLabel2.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EmailLabel2.ForeColor = System.Drawing.Color.Red
        Me.EmailLabel2.Location = New System.Drawing.Point(240, 84)
        Me.EmailLabel2.Name = "Label6"
        Me.EmailLabel2.Size = New System.Drawing.Size(26, 29)
        Me.EmailLabel2.TabIndex = 422
        Me.EmailLabel2.Text = "*"
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DateLabel.ForeColor = System.Drawing.Color.Red
        Me.DateLabel.Location = New System.Drawing.Point(240, 294)
        Me.DateLabel.Name = "Label3"
        Me.DateLabel.Size = New System.Drawing.Size(26, 29)
        Me.DateLabel.TabIndex = 423
        Me.DateLabel.Text = "*"
        '
        'TelNumbersGrid
        '
        Me.TelNumbersGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TelNumbersGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TelNumbersGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.TelNumbersGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle31.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TelNumbersGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.TelNumbersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TelNumbersGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescriptionColumn, Me.DeleteButtonColumn})
        Me.TelNumbersGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.TelNumbersGrid.EnableHeadersVisualStyles = False
        Me.TelNumbersGrid.Location = New System.Drawing.Point(350, 431)
        Me.TelNumbersGrid.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.TelNumbersGrid.Name = "DGVTels"
        Me.TelNumbersGrid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TelNumbersGrid.RowHeadersVisible = False
        Me.TelNumbersGrid.RowHeadersWidth = 60
        Me.TelNumbersGrid.RowTemplate.Height = 25
        Me.TelNumbersGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TelNumbersGrid.Size = New System.Drawing.Size(151, 193)
        Me.TelNumbersGrid.TabIndex = 24
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.DataPropertyName = "TelNumber"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DescriptionColumn.DefaultCellStyle = DataGridViewCellStyle32
        Me.DescriptionColumn.HeaderText = "شماره های دیگر"
        Me.DescriptionColumn.MaxInputLength = 11
        Me.DescriptionColumn.Name = "TelNumberCol"
        Me.DescriptionColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DescriptionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DeleteButtonColumn
        '
        Me.DeleteButtonColumn.HeaderText = "حذف"
        Me.DeleteButtonColumn.Name = "DelCol"
        Me.DeleteButtonColumn.Text = "حذف"
        Me.DeleteButtonColumn.ToolTipText = "حذف"
        Me.DeleteButtonColumn.UseColumnTextForButtonValue = True
        Me.DeleteButtonColumn.Width = 38
        '
        'AgeTextBox
        '
        Me.AgeTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.AgeTextBox.Location = New System.Drawing.Point(108, 131)
        Me.AgeTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AgeTextBox.MaxLength = 10
        Me.AgeTextBox.Name = "NationalIDTxt"
        Me.AgeTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AgeTextBox.Size = New System.Drawing.Size(137, 31)
        Me.AgeTextBox.TabIndex = 4
        '
        'AgeLabel
        '
        Me.AgeLabel.AutoSize = True
        Me.AgeLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.AgeLabel.Location = New System.Drawing.Point(60, 132)
        Me.AgeLabel.Name = "Label8"
        Me.AgeLabel.Size = New System.Drawing.Size(46, 24)
        Me.AgeLabel.TabIndex = 432
        Me.AgeLabel.Text = "کدملی:"
        '
        'CustomerCodeTextBox
        '
        Me.CustomerCodeTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CustomerCodeTextBox.Location = New System.Drawing.Point(108, -10)
        Me.CustomerCodeTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CustomerCodeTextBox.MaxLength = 20
        Me.CustomerCodeTextBox.Name = "CustomerCodeTxt"
        Me.CustomerCodeTextBox.Size = New System.Drawing.Size(137, 31)
        Me.CustomerCodeTextBox.TabIndex = 433
        Me.CustomerCodeTextBox.Visible = False
        '
        'DiscountNumeric
        '
        Me.DiscountNumeric.Location = New System.Drawing.Point(192, 489)
        Me.DiscountNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.DiscountNumeric.Name = "DiscountPer"
        Me.DiscountNumeric.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DiscountNumeric.Size = New System.Drawing.Size(53, 31)
        Me.DiscountNumeric.TabIndex = 7
        Me.DiscountNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DiscountNumeric.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'QuantityLabel
        '
        Me.QuantityLabel.AutoSize = True
        Me.QuantityLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.QuantityLabel.Location = New System.Drawing.Point(136, 491)
        Me.QuantityLabel.Name = "Label9"
        Me.QuantityLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.QuantityLabel.Size = New System.Drawing.Size(58, 24)
        Me.QuantityLabel.TabIndex = 435
        Me.QuantityLabel.Text = "% تخفیف:"
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Font = New System.Drawing.Font("B Nazanin", 10.0!)
        Me.NoteTextBox.Location = New System.Drawing.Point(5, 4)
        Me.NoteTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NoteTextBox.MaxLength = 250
        Me.NoteTextBox.Multiline = True
        Me.NoteTextBox.Name = "DescriptionTxt"
        Me.NoteTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NoteTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NoteTextBox.Size = New System.Drawing.Size(137, 59)
        Me.NoteTextBox.TabIndex = 19
        '
        'SearchLabel
        '
        Me.SearchLabel.AutoSize = True
        Me.SearchLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SearchLabel.Location = New System.Drawing.Point(142, 4)
        Me.SearchLabel.Name = "Label10"
        Me.SearchLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SearchLabel.Size = New System.Drawing.Size(60, 24)
        Me.SearchLabel.TabIndex = 437
        Me.SearchLabel.Text = "توضیحات:"
        '
        'OptionOneCheckBox
        '
        Me.OptionOneCheckBox.AutoSize = True
        Me.OptionOneCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.OptionOneCheckBox.Location = New System.Drawing.Point(350, 325)
        Me.OptionOneCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptionOneCheckBox.Name = "CBMarried"
        Me.OptionOneCheckBox.Size = New System.Drawing.Size(98, 28)
        Me.OptionOneCheckBox.TabIndex = 15
        Me.OptionOneCheckBox.Text = ":متأهل(مجرد)"
        Me.OptionOneCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptionOneCheckBox.UseVisualStyleBackColor = True
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ActiveCheckBox.Location = New System.Drawing.Point(350, 348)
        Me.ActiveCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ActiveCheckBox.Name = "CBSex"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(73, 28)
        Me.ActiveCheckBox.TabIndex = 16
        Me.ActiveCheckBox.Text = ":مرد(زن)"
        Me.ActiveCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'OptionThreeCheckBox
        '
        Me.OptionThreeCheckBox.AutoSize = True
        Me.OptionThreeCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.OptionThreeCheckBox.Location = New System.Drawing.Point(350, 371)
        Me.OptionThreeCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptionThreeCheckBox.Name = "CBInfant"
        Me.OptionThreeCheckBox.Size = New System.Drawing.Size(130, 28)
        Me.OptionThreeCheckBox.TabIndex = 17
        Me.OptionThreeCheckBox.Text = ":کودک‌دار(زیر7سال)"
        Me.OptionThreeCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptionThreeCheckBox.UseVisualStyleBackColor = True
        '
        'ConsentCheckBox
        '
        Me.ConsentCheckBox.AutoSize = True
        Me.ConsentCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ConsentCheckBox.Location = New System.Drawing.Point(350, 394)
        Me.ConsentCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ConsentCheckBox.Name = "CBChild"
        Me.ConsentCheckBox.Size = New System.Drawing.Size(135, 28)
        Me.ConsentCheckBox.TabIndex = 18
        Me.ConsentCheckBox.Text = ":فرزند‌دار(بالای7سال)"
        Me.ConsentCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ConsentCheckBox.UseVisualStyleBackColor = True
        '
        'CityTextBox
        '
        Me.CityTextBox.Font = New System.Drawing.Font("B Nazanin", 10.0!)
        Me.CityTextBox.Location = New System.Drawing.Point(6, 64)
        Me.CityTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CityTextBox.MaxLength = 250
        Me.CityTextBox.Multiline = True
        Me.CityTextBox.Name = "CharacterTypeTxt"
        Me.CityTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CityTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CityTextBox.Size = New System.Drawing.Size(137, 59)
        Me.CityTextBox.TabIndex = 21
        '
        'StateTextBox
        '
        Me.StateTextBox.Font = New System.Drawing.Font("B Nazanin", 10.0!)
        Me.StateTextBox.Location = New System.Drawing.Point(6, 126)
        Me.StateTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.StateTextBox.MaxLength = 250
        Me.StateTextBox.Multiline = True
        Me.StateTextBox.Name = "CulturalBrigadeTxt"
        Me.StateTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StateTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.StateTextBox.Size = New System.Drawing.Size(137, 59)
        Me.StateTextBox.TabIndex = 22
        '
        'CountryTextBox
        '
        Me.CountryTextBox.Font = New System.Drawing.Font("B Nazanin", 10.0!)
        Me.CountryTextBox.Location = New System.Drawing.Point(6, 188)
        Me.CountryTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CountryTextBox.MaxLength = 250
        Me.CountryTextBox.Multiline = True
        Me.CountryTextBox.Name = "EconomicBrigadeTxt"
        Me.CountryTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CountryTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CountryTextBox.Size = New System.Drawing.Size(137, 59)
        Me.CountryTextBox.TabIndex = 23
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CityLabel.Location = New System.Drawing.Point(143, 66)
        Me.CityLabel.Name = "Label15"
        Me.CityLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CityLabel.Size = New System.Drawing.Size(84, 24)
        Me.CityLabel.TabIndex = 493
        Me.CityLabel.Text = "تیپ شخصیتی:"
        '
        'StateLabel
        '
        Me.StateLabel.AutoSize = True
        Me.StateLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.StateLabel.Location = New System.Drawing.Point(143, 133)
        Me.StateLabel.Name = "Label16"
        Me.StateLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StateLabel.Size = New System.Drawing.Size(75, 24)
        Me.StateLabel.TabIndex = 494
        Me.StateLabel.Text = "تیپ فرهنگی:"
        '
        'CountryLabel
        '
        Me.CountryLabel.AutoSize = True
        Me.CountryLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CountryLabel.Location = New System.Drawing.Point(143, 197)
        Me.CountryLabel.Name = "Label17"
        Me.CountryLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CountryLabel.Size = New System.Drawing.Size(95, 24)
        Me.CountryLabel.TabIndex = 495
        Me.CountryLabel.Text = "وضعیت اقتصادی:"
        '
        'CompanyLabel
        '
        Me.CompanyLabel.AutoSize = True
        Me.CompanyLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CompanyLabel.Location = New System.Drawing.Point(40, 559)
        Me.CompanyLabel.Name = "Label18"
        Me.CompanyLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CompanyLabel.Size = New System.Drawing.Size(62, 24)
        Me.CompanyLabel.TabIndex = 502
        Me.CompanyLabel.Text = "تاریخ تولد:"
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.AutoSize = True
        Me.ReferenceLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ReferenceLabel.Location = New System.Drawing.Point(36, 591)
        Me.ReferenceLabel.Name = "Label19"
        Me.ReferenceLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ReferenceLabel.Size = New System.Drawing.Size(70, 24)
        Me.ReferenceLabel.TabIndex = 503
        Me.ReferenceLabel.Text = "تاریخ ازدواج:"
        '
        'FirstIndexComboBox
        '
        Me.FirstIndexComboBox.FormattingEnabled = True
        Me.FirstIndexComboBox.Items.AddRange(New Object() {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند"})
        Me.FirstIndexComboBox.Location = New System.Drawing.Point(155, 556)
        Me.FirstIndexComboBox.Name = "CBBirthdateMonth"
        Me.FirstIndexComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FirstIndexComboBox.Size = New System.Drawing.Size(91, 32)
        Me.FirstIndexComboBox.TabIndex = 12
        '
        'GenderLabel
        '
        Me.GenderLabel.AutoSize = True
        Me.GenderLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GenderLabel.Location = New System.Drawing.Point(251, 644)
        Me.GenderLabel.Name = "Label20"
        Me.GenderLabel.Size = New System.Drawing.Size(0, 24)
        Me.GenderLabel.TabIndex = 508
        '
        'GenderComboBox
        '
        Me.GenderComboBox.FormattingEnabled = True
        Me.GenderComboBox.Items.AddRange(New Object() {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند"})
        Me.GenderComboBox.Location = New System.Drawing.Point(155, 588)
        Me.GenderComboBox.Name = "CBMarriedDateMonth"
        Me.GenderComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GenderComboBox.Size = New System.Drawing.Size(91, 32)
        Me.GenderComboBox.TabIndex = 14
        '
        'FirstItemComboBox
        '
        Me.FirstItemComboBox.FormattingEnabled = True
        Me.FirstItemComboBox.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.FirstItemComboBox.Location = New System.Drawing.Point(108, 556)
        Me.FirstItemComboBox.Name = "CBBirthdateDay"
        Me.FirstItemComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FirstItemComboBox.Size = New System.Drawing.Size(46, 32)
        Me.FirstItemComboBox.TabIndex = 11
        '
        'SecondItemComboBox
        '
        Me.SecondItemComboBox.FormattingEnabled = True
        Me.SecondItemComboBox.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.SecondItemComboBox.Location = New System.Drawing.Point(108, 588)
        Me.SecondItemComboBox.Name = "CBMarriedDateDay"
        Me.SecondItemComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SecondItemComboBox.Size = New System.Drawing.Size(46, 32)
        Me.SecondItemComboBox.TabIndex = 13
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(46, 491)
        Me.StatusLabel.Name = "Label21"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StatusLabel.Size = New System.Drawing.Size(31, 24)
        Me.StatusLabel.TabIndex = 514
        Me.StatusLabel.Text = "سن:"
        '
        'DiscountUpDown
        '
        Me.DiscountUpDown.Location = New System.Drawing.Point(81, 489)
        Me.DiscountUpDown.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.DiscountUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DiscountUpDown.Name = "NUDAge"
        Me.DiscountUpDown.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DiscountUpDown.Size = New System.Drawing.Size(41, 31)
        Me.DiscountUpDown.TabIndex = 8
        Me.DiscountUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DiscountUpDown.Value = New Decimal(New Integer() {63, 0, 0, 0})
        '
        'DiscountPercentTextBox2
        '
        Me.DiscountPercentTextBox2.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DiscountPercentTextBox2.Location = New System.Drawing.Point(108, 387)
        Me.DiscountPercentTextBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DiscountPercentTextBox2.MaxLength = 10
        Me.DiscountPercentTextBox2.Name = "PostalCodeTxt"
        Me.DiscountPercentTextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiscountPercentTextBox2.Size = New System.Drawing.Size(137, 31)
        Me.DiscountPercentTextBox2.TabIndex = 515
        '
        'EmergencyContactLabel
        '
        Me.EmergencyContactLabel.AutoSize = True
        Me.EmergencyContactLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.EmergencyContactLabel.Location = New System.Drawing.Point(51, 388)
        Me.EmergencyContactLabel.Name = "Label22"
        Me.EmergencyContactLabel.Size = New System.Drawing.Size(55, 24)
        Me.EmergencyContactLabel.TabIndex = 516
        Me.EmergencyContactLabel.Text = "کدپستی:"
        '
        'FirstNumberTextBox
        '
        Me.FirstNumberTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FirstNumberTextBox.Location = New System.Drawing.Point(108, 193)
        Me.FirstNumberTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FirstNumberTextBox.MaxLength = 10
        Me.FirstNumberTextBox.Name = "Txt_SSN"
        Me.FirstNumberTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstNumberTextBox.Size = New System.Drawing.Size(137, 31)
        Me.FirstNumberTextBox.TabIndex = 653
        '
        'MiddleNameLabel
        '
        Me.MiddleNameLabel.AutoSize = True
        Me.MiddleNameLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.MiddleNameLabel.Location = New System.Drawing.Point(14, 196)
        Me.MiddleNameLabel.Name = "Label23"
        Me.MiddleNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MiddleNameLabel.Size = New System.Drawing.Size(92, 24)
        Me.MiddleNameLabel.TabIndex = 659
        Me.MiddleNameLabel.Text = "شماره شناسنامه:"
        Me.MiddleNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DiscountPercentTextBox
        '
        Me.DiscountPercentTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DiscountPercentTextBox.Location = New System.Drawing.Point(108, 224)
        Me.DiscountPercentTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DiscountPercentTextBox.MaxLength = 10
        Me.DiscountPercentTextBox.Name = "Txt_SSN_SN"
        Me.DiscountPercentTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiscountPercentTextBox.Size = New System.Drawing.Size(137, 31)
        Me.DiscountPercentTextBox.TabIndex = 654
        '
        'ReferralLabel
        '
        Me.ReferralLabel.AutoSize = True
        Me.ReferralLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ReferralLabel.Location = New System.Drawing.Point(29, 228)
        Me.ReferralLabel.Name = "Label24"
        Me.ReferralLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ReferralLabel.Size = New System.Drawing.Size(77, 24)
        Me.ReferralLabel.TabIndex = 658
        Me.ReferralLabel.Text = "شماره سریال:"
        Me.ReferralLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DescriptionTextBox.Location = New System.Drawing.Point(108, 255)
        Me.DescriptionTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DescriptionTextBox.MaxLength = 10
        Me.DescriptionTextBox.Name = "Txt_BirthCertificateIssuePlace"
        Me.DescriptionTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DescriptionTextBox.Size = New System.Drawing.Size(137, 31)
        Me.DescriptionTextBox.TabIndex = 655
        '
        'ZipLabel
        '
        Me.ZipLabel.AutoSize = True
        Me.ZipLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ZipLabel.Location = New System.Drawing.Point(38, 258)
        Me.ZipLabel.Name = "Label25"
        Me.ZipLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ZipLabel.Size = New System.Drawing.Size(68, 24)
        Me.ZipLabel.TabIndex = 657
        Me.ZipLabel.Text = "محل صدور:"
        Me.ZipLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CommentTextBox.Location = New System.Drawing.Point(108, 38)
        Me.CommentTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CommentTextBox.MaxLength = 10
        Me.CommentTextBox.Name = "FatherNameTxt"
        Me.CommentTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CommentTextBox.Size = New System.Drawing.Size(137, 31)
        Me.CommentTextBox.TabIndex = 660
        '
        'InsuranceCodeLabel
        '
        Me.InsuranceCodeLabel.AutoSize = True
        Me.InsuranceCodeLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.InsuranceCodeLabel.Location = New System.Drawing.Point(59, 41)
        Me.InsuranceCodeLabel.Name = "Label33"
        Me.InsuranceCodeLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.InsuranceCodeLabel.Size = New System.Drawing.Size(47, 24)
        Me.InsuranceCodeLabel.TabIndex = 661
        Me.InsuranceCodeLabel.Text = "نام پدر:"
        Me.InsuranceCodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InsuranceCodeTextBox
        '
        Me.InsuranceCodeTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsuranceCodeTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.InsuranceCodeTextBox.Location = New System.Drawing.Point(108, 162)
        Me.InsuranceCodeTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.InsuranceCodeTextBox.MaxLength = 10
        Me.InsuranceCodeTextBox.Name = "Txt_InsuranceCode"
        Me.InsuranceCodeTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InsuranceCodeTextBox.Size = New System.Drawing.Size(137, 31)
        Me.InsuranceCodeTextBox.TabIndex = 720
        '
        'EmailLabel
        '
        Me.EmailLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.EmailLabel.Location = New System.Drawing.Point(53, 165)
        Me.EmailLabel.Name = "Label35"
        Me.EmailLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EmailLabel.Size = New System.Drawing.Size(53, 24)
        Me.EmailLabel.TabIndex = 721
        Me.EmailLabel.Text = "کد بیمه:"
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionPanel
        '
        Me.DescriptionPanel.Controls.Add(Me.NoteTextBox)
        Me.DescriptionPanel.Controls.Add(Me.SearchLabel)
        Me.DescriptionPanel.Controls.Add(Me.CityTextBox)
        Me.DescriptionPanel.Controls.Add(Me.StateTextBox)
        Me.DescriptionPanel.Controls.Add(Me.CountryTextBox)
        Me.DescriptionPanel.Controls.Add(Me.CityLabel)
        Me.DescriptionPanel.Controls.Add(Me.StateLabel)
        Me.DescriptionPanel.Controls.Add(Me.CountryLabel)
        Me.DescriptionPanel.Location = New System.Drawing.Point(270, 2)
        Me.DescriptionPanel.Name = "Panel_Des"
        Me.DescriptionPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DescriptionPanel.Size = New System.Drawing.Size(237, 253)
        Me.DescriptionPanel.TabIndex = 723
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.EmailTextBox.Location = New System.Drawing.Point(108, 418)
        Me.EmailTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EmailTextBox.MaxLength = 250
        Me.EmailTextBox.Name = "Txt_Email"
        Me.EmailTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EmailTextBox.Size = New System.Drawing.Size(137, 31)
        Me.EmailTextBox.TabIndex = 724
        '
        'CategoryLabel
        '
        Me.CategoryLabel.AutoSize = True
        Me.CategoryLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CategoryLabel.Location = New System.Drawing.Point(11, 421)
        Me.CategoryLabel.Name = "Label11"
        Me.CategoryLabel.Size = New System.Drawing.Size(95, 24)
        Me.CategoryLabel.TabIndex = 725
        Me.CategoryLabel.Text = "پست الکترونیکی:"
        '
        'CustomerCategoryComboBox
        '
        Me.CustomerCategoryComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomerCategoryComboBox.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CustomerCategoryComboBox.FormattingEnabled = True
        Me.CustomerCategoryComboBox.Location = New System.Drawing.Point(108, 449)
        Me.CustomerCategoryComboBox.Name = "CBCustomerCategoryID"
        Me.CustomerCategoryComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CustomerCategoryComboBox.Size = New System.Drawing.Size(137, 32)
        Me.CustomerCategoryComboBox.TabIndex = 726
        '
        'ValidityTimeLabel
        '
        Me.ValidityTimeLabel.AutoSize = True
        Me.ValidityTimeLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ValidityTimeLabel.Location = New System.Drawing.Point(31, 452)
        Me.ValidityTimeLabel.Name = "Label12"
        Me.ValidityTimeLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ValidityTimeLabel.Size = New System.Drawing.Size(74, 24)
        Me.ValidityTimeLabel.TabIndex = 727
        Me.ValidityTimeLabel.Text = "گونه مشتری:"
        '
        'RankNumeric
        '
        Me.RankNumeric.Location = New System.Drawing.Point(192, 522)
        Me.RankNumeric.Name = "NUDValidityTime"
        Me.RankNumeric.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RankNumeric.Size = New System.Drawing.Size(53, 31)
        Me.RankNumeric.TabIndex = 728
        Me.RankNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PercentLabel
        '
        Me.PercentLabel.AutoSize = True
        Me.PercentLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PercentLabel.Location = New System.Drawing.Point(126, 524)
        Me.PercentLabel.Name = "Label13"
        Me.PercentLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PercentLabel.Size = New System.Drawing.Size(68, 24)
        Me.PercentLabel.TabIndex = 729
        Me.PercentLabel.Text = "مدت اعتبار:"
        '
        'PurchaseCeilingTextBox
        '
        Me.PurchaseCeilingTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PurchaseCeilingTextBox.Location = New System.Drawing.Point(364, 257)
        Me.PurchaseCeilingTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PurchaseCeilingTextBox.MaxLength = 10
        Me.PurchaseCeilingTextBox.Name = "TxtPurchaseCeiling"
        Me.PurchaseCeilingTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PurchaseCeilingTextBox.Size = New System.Drawing.Size(137, 31)
        Me.PurchaseCeilingTextBox.TabIndex = 730
        Me.PurchaseCeilingTextBox.Visible = False
        '
        'PurchaseCeilingLabel
        '
        Me.PurchaseCeilingLabel.AutoSize = True
        Me.PurchaseCeilingLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PurchaseCeilingLabel.Location = New System.Drawing.Point(294, 260)
        Me.PurchaseCeilingLabel.Name = "Label14"
        Me.PurchaseCeilingLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PurchaseCeilingLabel.Size = New System.Drawing.Size(68, 24)
        Me.PurchaseCeilingLabel.TabIndex = 731
        Me.PurchaseCeilingLabel.Text = "سقف خرید:"
        Me.PurchaseCeilingLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.PurchaseCeilingLabel.Visible = False
        '
        'AddCustomer
        '
        Me.AcceptButton = Me.SaveButton
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(513, 687)
        Me.Controls.Add(Me.PurchaseCeilingTextBox)
        Me.Controls.Add(Me.PurchaseCeilingLabel)
        Me.Controls.Add(Me.RankNumeric)
        Me.Controls.Add(Me.PercentLabel)
        Me.Controls.Add(Me.ValidityTimeLabel)
        Me.Controls.Add(Me.CustomerCategoryComboBox)
        Me.Controls.Add(Me.EmailTextBox)
        Me.Controls.Add(Me.CategoryLabel)
        Me.Controls.Add(Me.DiscountNumeric)
        Me.Controls.Add(Me.InsuranceCodeTextBox)
        Me.Controls.Add(Me.CompanyLabel)
        Me.Controls.Add(Me.DescriptionPanel)
        Me.Controls.Add(Me.ReferenceLabel)
        Me.Controls.Add(Me.CommentTextBox)
        Me.Controls.Add(Me.FirstIndexComboBox)
        Me.Controls.Add(Me.InsuranceCodeLabel)
        Me.Controls.Add(Me.GenderComboBox)
        Me.Controls.Add(Me.FirstNumberTextBox)
        Me.Controls.Add(Me.FirstItemComboBox)
        Me.Controls.Add(Me.MiddleNameLabel)
        Me.Controls.Add(Me.SecondItemComboBox)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.DiscountUpDown)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.DiscountPercentTextBox)
        Me.Controls.Add(Me.QuantityLabel)
        Me.Controls.Add(Me.ReferralLabel)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(Me.ZipLabel)
        Me.Controls.Add(Me.DiscountPercentTextBox2)
        Me.Controls.Add(Me.EmergencyContactLabel)
        Me.Controls.Add(Me.GenderLabel)
        Me.Controls.Add(Me.ConsentCheckBox)
        Me.Controls.Add(Me.OptionThreeCheckBox)
        Me.Controls.Add(Me.ActiveCheckBox)
        Me.Controls.Add(Me.OptionOneCheckBox)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CustomerCodeTextBox)
        Me.Controls.Add(Me.AgeTextBox)
        Me.Controls.Add(Me.AgeLabel)
        Me.Controls.Add(Me.TelNumbersGrid)
        Me.Controls.Add(Me.AddressTextBox)
        Me.Controls.Add(Me.PostcodeLabel)
        Me.Controls.Add(Me.PhoneTextBox)
        Me.Controls.Add(Me.MobileTextBox)
        Me.Controls.Add(Me.AddressLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.FirstNameTextBox)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.EmailLabel2)
        Me.Controls.Add(Me.PhoneLabel)
        Me.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddCustomer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "افزودن مشترک"
        Me.TopMost = True
        CType(Me.TelNumbersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiscountNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiscountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DescriptionPanel.ResumeLayout(False)
        Me.DescriptionPanel.PerformLayout()
        CType(Me.RankNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
