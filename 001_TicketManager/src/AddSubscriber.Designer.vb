<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSubscriber
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddSubscriber))
        Me.SaveButt = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.CBFa = New System.Windows.Forms.CheckBox
        Me.InstanceNameTxt = New System.Windows.Forms.TextBox
        Me.CBEn = New System.Windows.Forms.CheckBox
        Me.CBAr = New System.Windows.Forms.CheckBox
        Me.PCNameTxt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.IPTxt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CBActive = New System.Windows.Forms.CheckBox
        Me.PlaceTxt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.PostalCodeTxt = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Txt_SSN = New System.Windows.Forms.TextBox
        Me.CBBirthdateMonth = New System.Windows.Forms.ComboBox
        Me.CBMarriedDateMonth = New System.Windows.Forms.ComboBox
        Me.CBBirthdateDay = New System.Windows.Forms.ComboBox
        Me.AddressTxt = New System.Windows.Forms.TextBox
        Me.CBMarriedDateDay = New System.Windows.Forms.ComboBox
        Me.Txt_SSN_SN = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Txt_BirthCertificateIssuePlace = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.DGVTels = New System.Windows.Forms.DataGridView
        Me.TelNumberCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DelCol = New System.Windows.Forms.DataGridViewButtonColumn
        Me.VirtualKeyboardButt = New System.Windows.Forms.Button
        Me.CBNeighbourhood = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DiscountPer = New System.Windows.Forms.NumericUpDown
        Me.NUDAge = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        CType(Me.DGVTels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiscountPer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDAge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButt
        '
        Me.SaveButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SaveButt.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SaveButt.Location = New System.Drawing.Point(23, 511)
        Me.SaveButt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SaveButt.Name = "SaveButt"
        Me.SaveButt.Size = New System.Drawing.Size(208, 43)
        Me.SaveButt.TabIndex = 8
        Me.SaveButt.Text = "ذخیره"
        Me.SaveButt.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 24)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "نام کامل:"
        '
        'CBFa
        '
        Me.CBFa.AutoSize = True
        Me.CBFa.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CBFa.Location = New System.Drawing.Point(379, 352)
        Me.CBFa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBFa.Name = "CBFa"
        Me.CBFa.Size = New System.Drawing.Size(60, 28)
        Me.CBFa.TabIndex = 5
        Me.CBFa.Text = "فارسی"
        Me.CBFa.UseVisualStyleBackColor = True
        '
        'InstanceNameTxt
        '
        Me.InstanceNameTxt.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.InstanceNameTxt.Location = New System.Drawing.Point(120, 7)
        Me.InstanceNameTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.InstanceNameTxt.MaxLength = 30
        Me.InstanceNameTxt.Name = "InstanceNameTxt"
        Me.InstanceNameTxt.Size = New System.Drawing.Size(140, 31)
        Me.InstanceNameTxt.TabIndex = 1
        '
        'CBEn
        '
        Me.CBEn.AutoSize = True
        Me.CBEn.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CBEn.Location = New System.Drawing.Point(379, 388)
        Me.CBEn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBEn.Name = "CBEn"
        Me.CBEn.Size = New System.Drawing.Size(69, 28)
        Me.CBEn.TabIndex = 436
        Me.CBEn.Text = "انگلیسی"
        Me.CBEn.UseVisualStyleBackColor = True
        '
        'CBAr
        '
        Me.CBAr.AutoSize = True
        Me.CBAr.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CBAr.Location = New System.Drawing.Point(379, 424)
        Me.CBAr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBAr.Name = "CBAr"
        Me.CBAr.Size = New System.Drawing.Size(54, 28)
        Me.CBAr.TabIndex = 437
        Me.CBAr.Text = "عربی"
        Me.CBAr.UseVisualStyleBackColor = True
        '
        'PCNameTxt
        '
        Me.PCNameTxt.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PCNameTxt.Location = New System.Drawing.Point(120, 46)
        Me.PCNameTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PCNameTxt.MaxLength = 30
        Me.PCNameTxt.Name = "PCNameTxt"
        Me.PCNameTxt.Size = New System.Drawing.Size(140, 31)
        Me.PCNameTxt.TabIndex = 438
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 24)
        Me.Label3.TabIndex = 439
        Me.Label3.Text = "نام پدر:"
        '
        'IPTxt
        '
        Me.IPTxt.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.IPTxt.Location = New System.Drawing.Point(120, 85)
        Me.IPTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.IPTxt.MaxLength = 30
        Me.IPTxt.Name = "IPTxt"
        Me.IPTxt.Size = New System.Drawing.Size(140, 31)
        Me.IPTxt.TabIndex = 441
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label5.Location = New System.Drawing.Point(43, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 24)
        Me.Label5.TabIndex = 442
        Me.Label5.Text = "کدملی:"
        '
        'CBActive
        '
        Me.CBActive.AutoSize = True
        Me.CBActive.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CBActive.Location = New System.Drawing.Point(23, 364)
        Me.CBActive.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBActive.Name = "CBActive"
        Me.CBActive.Size = New System.Drawing.Size(52, 28)
        Me.CBActive.TabIndex = 447
        Me.CBActive.Text = "فعال"
        Me.CBActive.UseVisualStyleBackColor = True
        '
        'PlaceTxt
        '
        Me.PlaceTxt.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PlaceTxt.Location = New System.Drawing.Point(120, 124)
        Me.PlaceTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PlaceTxt.MaxLength = 30
        Me.PlaceTxt.Name = "PlaceTxt"
        Me.PlaceTxt.Size = New System.Drawing.Size(140, 31)
        Me.PlaceTxt.TabIndex = 448
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(33, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 24)
        Me.Label6.TabIndex = 449
        Me.Label6.Text = "شماره همراه:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label19.Location = New System.Drawing.Point(470, 81)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label19.Size = New System.Drawing.Size(70, 24)
        Me.Label19.TabIndex = 668
        Me.Label19.Text = "تاریخ ازدواج:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label23.Location = New System.Drawing.Point(22, 205)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label23.Size = New System.Drawing.Size(92, 24)
        Me.Label23.TabIndex = 676
        Me.Label23.Text = "شماره شناسنامه:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PostalCodeTxt
        '
        Me.PostalCodeTxt.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PostalCodeTxt.Location = New System.Drawing.Point(120, 404)
        Me.PostalCodeTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PostalCodeTxt.MaxLength = 10
        Me.PostalCodeTxt.Name = "PostalCodeTxt"
        Me.PostalCodeTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PostalCodeTxt.Size = New System.Drawing.Size(137, 31)
        Me.PostalCodeTxt.TabIndex = 669
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label18.Location = New System.Drawing.Point(470, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label18.Size = New System.Drawing.Size(62, 24)
        Me.Label18.TabIndex = 667
        Me.Label18.Text = "تاریخ تولد:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label4.Location = New System.Drawing.Point(76, 306)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 24)
        Me.Label4.TabIndex = 666
        Me.Label4.Text = "آدرس:"
        '
        'Txt_SSN
        '
        Me.Txt_SSN.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Txt_SSN.Location = New System.Drawing.Point(120, 202)
        Me.Txt_SSN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Txt_SSN.MaxLength = 10
        Me.Txt_SSN.Name = "Txt_SSN"
        Me.Txt_SSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_SSN.Size = New System.Drawing.Size(137, 31)
        Me.Txt_SSN.TabIndex = 671
        '
        'CBBirthdateMonth
        '
        Me.CBBirthdateMonth.FormattingEnabled = True
        Me.CBBirthdateMonth.Items.AddRange(New Object() {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند"})
        Me.CBBirthdateMonth.Location = New System.Drawing.Point(379, 46)
        Me.CBBirthdateMonth.Name = "CBBirthdateMonth"
        Me.CBBirthdateMonth.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CBBirthdateMonth.Size = New System.Drawing.Size(91, 25)
        Me.CBBirthdateMonth.TabIndex = 662
        '
        'CBMarriedDateMonth
        '
        Me.CBMarriedDateMonth.FormattingEnabled = True
        Me.CBMarriedDateMonth.Items.AddRange(New Object() {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند"})
        Me.CBMarriedDateMonth.Location = New System.Drawing.Point(379, 78)
        Me.CBMarriedDateMonth.Name = "CBMarriedDateMonth"
        Me.CBMarriedDateMonth.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CBMarriedDateMonth.Size = New System.Drawing.Size(91, 25)
        Me.CBMarriedDateMonth.TabIndex = 664
        '
        'CBBirthdateDay
        '
        Me.CBBirthdateDay.FormattingEnabled = True
        Me.CBBirthdateDay.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.CBBirthdateDay.Location = New System.Drawing.Point(332, 46)
        Me.CBBirthdateDay.Name = "CBBirthdateDay"
        Me.CBBirthdateDay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CBBirthdateDay.Size = New System.Drawing.Size(46, 25)
        Me.CBBirthdateDay.TabIndex = 661
        '
        'AddressTxt
        '
        Me.AddressTxt.Font = New System.Drawing.Font("B Nazanin", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.AddressTxt.Location = New System.Drawing.Point(120, 303)
        Me.AddressTxt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AddressTxt.MaxLength = 250
        Me.AddressTxt.Multiline = True
        Me.AddressTxt.Name = "AddressTxt"
        Me.AddressTxt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AddressTxt.Size = New System.Drawing.Size(137, 101)
        Me.AddressTxt.TabIndex = 660
        '
        'CBMarriedDateDay
        '
        Me.CBMarriedDateDay.FormattingEnabled = True
        Me.CBMarriedDateDay.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.CBMarriedDateDay.Location = New System.Drawing.Point(332, 78)
        Me.CBMarriedDateDay.Name = "CBMarriedDateDay"
        Me.CBMarriedDateDay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CBMarriedDateDay.Size = New System.Drawing.Size(46, 25)
        Me.CBMarriedDateDay.TabIndex = 663
        '
        'Txt_SSN_SN
        '
        Me.Txt_SSN_SN.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Txt_SSN_SN.Location = New System.Drawing.Point(120, 233)
        Me.Txt_SSN_SN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Txt_SSN_SN.MaxLength = 10
        Me.Txt_SSN_SN.Name = "Txt_SSN_SN"
        Me.Txt_SSN_SN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_SSN_SN.Size = New System.Drawing.Size(137, 31)
        Me.Txt_SSN_SN.TabIndex = 672
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label24.Location = New System.Drawing.Point(37, 237)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label24.Size = New System.Drawing.Size(77, 24)
        Me.Label24.TabIndex = 675
        Me.Label24.Text = "شماره سریال:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Txt_BirthCertificateIssuePlace
        '
        Me.Txt_BirthCertificateIssuePlace.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Txt_BirthCertificateIssuePlace.Location = New System.Drawing.Point(120, 264)
        Me.Txt_BirthCertificateIssuePlace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Txt_BirthCertificateIssuePlace.MaxLength = 10
        Me.Txt_BirthCertificateIssuePlace.Name = "Txt_BirthCertificateIssuePlace"
        Me.Txt_BirthCertificateIssuePlace.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Txt_BirthCertificateIssuePlace.Size = New System.Drawing.Size(137, 31)
        Me.Txt_BirthCertificateIssuePlace.TabIndex = 673
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label25.Location = New System.Drawing.Point(46, 267)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label25.Size = New System.Drawing.Size(68, 24)
        Me.Label25.TabIndex = 674
        Me.Label25.Text = "محل صدور:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label22.Location = New System.Drawing.Point(63, 405)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 24)
        Me.Label22.TabIndex = 670
        Me.Label22.Text = "کدپستی:"
        '
        'DGVTels
        '
        Me.DGVTels.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DGVTels.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVTels.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DGVTels.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVTels.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGVTels.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVTels.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TelNumberCol, Me.DelCol})
        Me.DGVTels.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGVTels.EnableHeadersVisualStyles = False
        Me.DGVTels.Location = New System.Drawing.Point(417, 506)
        Me.DGVTels.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.DGVTels.Name = "DGVTels"
        Me.DGVTels.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DGVTels.RowHeadersVisible = False
        Me.DGVTels.RowHeadersWidth = 60
        Me.DGVTels.RowTemplate.Height = 25
        Me.DGVTels.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVTels.Size = New System.Drawing.Size(151, 193)
        Me.DGVTels.TabIndex = 665
        '
        'TelNumberCol
        '
        Me.TelNumberCol.DataPropertyName = "TelNumber"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TelNumberCol.DefaultCellStyle = DataGridViewCellStyle2
        Me.TelNumberCol.HeaderText = "شماره های دیگر"
        Me.TelNumberCol.MaxInputLength = 11
        Me.TelNumberCol.Name = "TelNumberCol"
        Me.TelNumberCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TelNumberCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DelCol
        '
        Me.DelCol.HeaderText = "حذف"
        Me.DelCol.Name = "DelCol"
        Me.DelCol.Text = "حذف"
        Me.DelCol.ToolTipText = "حذف"
        Me.DelCol.UseColumnTextForButtonValue = True
        Me.DelCol.Width = 38
        '
        'VirtualKeyboardButt
        '
        Me.VirtualKeyboardButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VirtualKeyboardButt.AutoSize = True
        Me.VirtualKeyboardButt.BackgroundImage = CType(resources.GetObject("VirtualKeyboardButt.BackgroundImage"), System.Drawing.Image)
        Me.VirtualKeyboardButt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.VirtualKeyboardButt.Font = New System.Drawing.Font("B Nazanin", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VirtualKeyboardButt.Location = New System.Drawing.Point(237, 511)
        Me.VirtualKeyboardButt.Name = "VirtualKeyboardButt"
        Me.VirtualKeyboardButt.Size = New System.Drawing.Size(46, 43)
        Me.VirtualKeyboardButt.TabIndex = 7
        Me.VirtualKeyboardButt.UseVisualStyleBackColor = True
        '
        'CBNeighbourhood
        '
        Me.CBNeighbourhood.FormattingEnabled = True
        Me.CBNeighbourhood.Location = New System.Drawing.Point(120, 469)
        Me.CBNeighbourhood.Name = "CBNeighbourhood"
        Me.CBNeighbourhood.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CBNeighbourhood.Size = New System.Drawing.Size(137, 25)
        Me.CBNeighbourhood.TabIndex = 677
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label13.Location = New System.Drawing.Point(258, 472)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label13.Size = New System.Drawing.Size(38, 24)
        Me.Label13.TabIndex = 678
        Me.Label13.Text = "محله:"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TextBox1.Location = New System.Drawing.Point(120, 435)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBox1.MaxLength = 254
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(137, 31)
        Me.TextBox1.TabIndex = 679
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label1.Location = New System.Drawing.Point(63, 436)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 24)
        Me.Label1.TabIndex = 680
        Me.Label1.Text = "پست الکترونیک:"
        '
        'DiscountPer
        '
        Me.DiscountPer.Location = New System.Drawing.Point(400, 175)
        Me.DiscountPer.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.DiscountPer.Name = "DiscountPer"
        Me.DiscountPer.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DiscountPer.Size = New System.Drawing.Size(53, 24)
        Me.DiscountPer.TabIndex = 681
        Me.DiscountPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DiscountPer.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'NUDAge
        '
        Me.NUDAge.Location = New System.Drawing.Point(316, 175)
        Me.NUDAge.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NUDAge.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDAge.Name = "NUDAge"
        Me.NUDAge.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NUDAge.Size = New System.Drawing.Size(41, 24)
        Me.NUDAge.TabIndex = 682
        Me.NUDAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDAge.Value = New Decimal(New Integer() {63, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label21.Location = New System.Drawing.Point(359, 179)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label21.Size = New System.Drawing.Size(31, 24)
        Me.Label21.TabIndex = 684
        Me.Label21.Text = "سن:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label9.Location = New System.Drawing.Point(454, 179)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label9.Size = New System.Drawing.Size(58, 24)
        Me.Label9.TabIndex = 683
        Me.Label9.Text = "% تخفیف:"
        '
        'AddSubscriber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 566)
        Me.Controls.Add(Me.DiscountPer)
        Me.Controls.Add(Me.NUDAge)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CBNeighbourhood)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.PostalCodeTxt)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Txt_SSN)
        Me.Controls.Add(Me.CBBirthdateMonth)
        Me.Controls.Add(Me.CBMarriedDateMonth)
        Me.Controls.Add(Me.CBBirthdateDay)
        Me.Controls.Add(Me.AddressTxt)
        Me.Controls.Add(Me.CBMarriedDateDay)
        Me.Controls.Add(Me.Txt_SSN_SN)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Txt_BirthCertificateIssuePlace)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.DGVTels)
        Me.Controls.Add(Me.PlaceTxt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CBActive)
        Me.Controls.Add(Me.IPTxt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PCNameTxt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CBAr)
        Me.Controls.Add(Me.CBEn)
        Me.Controls.Add(Me.CBFa)
        Me.Controls.Add(Me.VirtualKeyboardButt)
        Me.Controls.Add(Me.InstanceNameTxt)
        Me.Controls.Add(Me.SaveButt)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddSubscriber"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "افزودن کیوسک جدید"
        CType(Me.DGVTels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiscountPer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDAge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveButt As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents VirtualKeyboardButt As System.Windows.Forms.Button
    Friend WithEvents CBFa As System.Windows.Forms.CheckBox
    Friend WithEvents InstanceNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents CBEn As System.Windows.Forms.CheckBox
    Friend WithEvents CBAr As System.Windows.Forms.CheckBox
    Friend WithEvents PCNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents IPTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CBActive As System.Windows.Forms.CheckBox
    Friend WithEvents PlaceTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PostalCodeTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Txt_SSN As System.Windows.Forms.TextBox
    Friend WithEvents CBBirthdateMonth As System.Windows.Forms.ComboBox
    Friend WithEvents CBMarriedDateMonth As System.Windows.Forms.ComboBox
    Friend WithEvents CBBirthdateDay As System.Windows.Forms.ComboBox
    Friend WithEvents AddressTxt As System.Windows.Forms.TextBox
    Friend WithEvents CBMarriedDateDay As System.Windows.Forms.ComboBox
    Friend WithEvents Txt_SSN_SN As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Txt_BirthCertificateIssuePlace As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents DGVTels As System.Windows.Forms.DataGridView
    Friend WithEvents TelNumberCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DelCol As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CBNeighbourhood As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DiscountPer As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
