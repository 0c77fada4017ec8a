<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectedFacture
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGVFactureItem = New System.Windows.Forms.DataGridView()
        Me.AcceptCancelButt = New System.Windows.Forms.Button()
        Me.AcceptRequestButt = New System.Windows.Forms.Button()
        Me.DGVSpecialCase = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VisitorFullNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VisitorMelliCodeCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VisitorIDCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequestTypeIDCol = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PersonalIDCol = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CorroborantPersonalID = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RequestDateCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RequestTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CorroborantDateCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CorroborantTimeCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardNumberCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VisitorFatherNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MobileCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneNumberCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintRequestButt = New System.Windows.Forms.Button()
        Me.RejectButt = New System.Windows.Forms.Button()
        Me.IDCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FactureIDCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MuseumIDCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TopicCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PriceCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiscountCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UsedNumberCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UsedCol = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CheckedDateCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckedTimeCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DisPerCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGVFactureItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSpecialCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVFactureItem
        '
        Me.DGVFactureItem.AllowUserToAddRows = False
        Me.DGVFactureItem.AllowUserToDeleteRows = False
        Me.DGVFactureItem.AllowUserToOrderColumns = True
        Me.DGVFactureItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVFactureItem.BackgroundColor = System.Drawing.Color.White
        Me.DGVFactureItem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVFactureItem.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DGVFactureItem.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVFactureItem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGVFactureItem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVFactureItem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDCol, Me.FactureIDCol, Me.MuseumIDCol, Me.TopicCol, Me.PriceCol, Me.DiscountCol, Me.NumberCol, Me.UsedNumberCol, Me.UsedCol, Me.CheckedDateCol, Me.CheckedTimeCol, Me.DisPerCol})
        Me.DGVFactureItem.EnableHeadersVisualStyles = False
        Me.DGVFactureItem.Location = New System.Drawing.Point(0, 0)
        Me.DGVFactureItem.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.DGVFactureItem.Name = "DGVFactureItem"
        Me.DGVFactureItem.ReadOnly = True
        Me.DGVFactureItem.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DGVFactureItem.RowHeadersVisible = False
        Me.DGVFactureItem.RowTemplate.Height = 30
        Me.DGVFactureItem.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVFactureItem.Size = New System.Drawing.Size(659, 481)
        Me.DGVFactureItem.TabIndex = 441
        '
        'AcceptCancelButt
        '
        Me.AcceptCancelButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AcceptCancelButt.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.AcceptCancelButt.Location = New System.Drawing.Point(156, 596)
        Me.AcceptCancelButt.Name = "AcceptCancelButt"
        Me.AcceptCancelButt.Size = New System.Drawing.Size(75, 32)
        Me.AcceptCancelButt.TabIndex = 442
        Me.AcceptCancelButt.Text = "تأیید لغو"
        Me.AcceptCancelButt.UseVisualStyleBackColor = True
        Me.AcceptCancelButt.Visible = False
        '
        'AcceptRequestButt
        '
        Me.AcceptRequestButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AcceptRequestButt.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.AcceptRequestButt.Location = New System.Drawing.Point(330, 596)
        Me.AcceptRequestButt.Name = "AcceptRequestButt"
        Me.AcceptRequestButt.Size = New System.Drawing.Size(132, 32)
        Me.AcceptRequestButt.TabIndex = 443
        Me.AcceptRequestButt.Text = "تأیید درخواست"
        Me.AcceptRequestButt.UseVisualStyleBackColor = True
        Me.AcceptRequestButt.Visible = False
        '
        'DGVSpecialCase
        '
        Me.DGVSpecialCase.AllowUserToAddRows = False
        Me.DGVSpecialCase.AllowUserToDeleteRows = False
        Me.DGVSpecialCase.AllowUserToOrderColumns = True
        Me.DGVSpecialCase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVSpecialCase.BackgroundColor = System.Drawing.Color.White
        Me.DGVSpecialCase.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVSpecialCase.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DGVSpecialCase.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSpecialCase.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGVSpecialCase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVSpecialCase.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.VisitorFullNameCol, Me.VisitorMelliCodeCol, Me.VisitorIDCol, Me.RequestTypeIDCol, Me.PersonalIDCol, Me.CorroborantPersonalID, Me.RequestDateCol, Me.RequestTime, Me.CorroborantDateCol, Me.CorroborantTimeCol, Me.CardNumberCol, Me.VisitorFatherNameCol, Me.MobileCol, Me.PhoneNumberCol})
        Me.DGVSpecialCase.EnableHeadersVisualStyles = False
        Me.DGVSpecialCase.Location = New System.Drawing.Point(0, 481)
        Me.DGVSpecialCase.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.DGVSpecialCase.Name = "DGVSpecialCase"
        Me.DGVSpecialCase.ReadOnly = True
        Me.DGVSpecialCase.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DGVSpecialCase.RowHeadersVisible = False
        Me.DGVSpecialCase.RowTemplate.Height = 30
        Me.DGVSpecialCase.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVSpecialCase.Size = New System.Drawing.Size(659, 108)
        Me.DGVSpecialCase.TabIndex = 444
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "FactureID"
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "FactureIDCol"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'VisitorFullNameCol
        '
        Me.VisitorFullNameCol.DataPropertyName = "VisitorFullName"
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.VisitorFullNameCol.DefaultCellStyle = DataGridViewCellStyle3
        Me.VisitorFullNameCol.Frozen = True
        Me.VisitorFullNameCol.HeaderText = "نام"
        Me.VisitorFullNameCol.Name = "VisitorFullNameCol"
        Me.VisitorFullNameCol.ReadOnly = True
        Me.VisitorFullNameCol.Width = 150
        '
        'VisitorMelliCodeCol
        '
        Me.VisitorMelliCodeCol.DataPropertyName = "VisitorMelliCode"
        DataGridViewCellStyle4.Format = "N0"
        Me.VisitorMelliCodeCol.DefaultCellStyle = DataGridViewCellStyle4
        Me.VisitorMelliCodeCol.HeaderText = "کدملی"
        Me.VisitorMelliCodeCol.Name = "VisitorMelliCodeCol"
        Me.VisitorMelliCodeCol.ReadOnly = True
        '
        'VisitorIDCol
        '
        Me.VisitorIDCol.DataPropertyName = "VisitorID"
        Me.VisitorIDCol.HeaderText = "ش ش"
        Me.VisitorIDCol.Name = "VisitorIDCol"
        Me.VisitorIDCol.ReadOnly = True
        Me.VisitorIDCol.Width = 50
        '
        'RequestTypeIDCol
        '
        Me.RequestTypeIDCol.DataPropertyName = "RequestTypeID"
        Me.RequestTypeIDCol.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.RequestTypeIDCol.HeaderText = "نوع درخواست"
        Me.RequestTypeIDCol.Name = "RequestTypeIDCol"
        Me.RequestTypeIDCol.ReadOnly = True
        Me.RequestTypeIDCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RequestTypeIDCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.RequestTypeIDCol.Width = 50
        '
        'PersonalIDCol
        '
        Me.PersonalIDCol.DataPropertyName = "ApplicantPersonalD"
        Me.PersonalIDCol.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.PersonalIDCol.HeaderText = "درخواست دهنده"
        Me.PersonalIDCol.Name = "PersonalIDCol"
        Me.PersonalIDCol.ReadOnly = True
        Me.PersonalIDCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PersonalIDCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CorroborantPersonalID
        '
        Me.CorroborantPersonalID.DataPropertyName = "CorroborantPersonalID"
        Me.CorroborantPersonalID.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.CorroborantPersonalID.HeaderText = "تأیید کننده"
        Me.CorroborantPersonalID.Name = "CorroborantPersonalID"
        Me.CorroborantPersonalID.ReadOnly = True
        Me.CorroborantPersonalID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CorroborantPersonalID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'RequestDateCol
        '
        Me.RequestDateCol.DataPropertyName = "RequestDate"
        DataGridViewCellStyle5.Format = "####/##/##"
        Me.RequestDateCol.DefaultCellStyle = DataGridViewCellStyle5
        Me.RequestDateCol.HeaderText = "تاریخ درخواست"
        Me.RequestDateCol.Name = "RequestDateCol"
        Me.RequestDateCol.ReadOnly = True
        '
        'RequestTime
        '
        Me.RequestTime.DataPropertyName = "RequestTime"
        DataGridViewCellStyle6.Format = "#0:00"
        Me.RequestTime.DefaultCellStyle = DataGridViewCellStyle6
        Me.RequestTime.HeaderText = "زمان درخواست"
        Me.RequestTime.Name = "RequestTime"
        Me.RequestTime.ReadOnly = True
        '
        'CorroborantDateCol
        '
        Me.CorroborantDateCol.DataPropertyName = "ApprovalDate"
        DataGridViewCellStyle7.Format = "####/##/##"
        Me.CorroborantDateCol.DefaultCellStyle = DataGridViewCellStyle7
        Me.CorroborantDateCol.HeaderText = "تاریخ تأیید"
        Me.CorroborantDateCol.Name = "CorroborantDateCol"
        Me.CorroborantDateCol.ReadOnly = True
        '
        'CorroborantTimeCol
        '
        Me.CorroborantTimeCol.DataPropertyName = "ApprovalTime"
        DataGridViewCellStyle8.Format = "#0:00"
        Me.CorroborantTimeCol.DefaultCellStyle = DataGridViewCellStyle8
        Me.CorroborantTimeCol.HeaderText = "زمان تأیید"
        Me.CorroborantTimeCol.Name = "CorroborantTimeCol"
        Me.CorroborantTimeCol.ReadOnly = True
        '
        'CardNumberCol
        '
        Me.CardNumberCol.DataPropertyName = "CardNumber"
        Me.CardNumberCol.HeaderText = "شماره کارت"
        Me.CardNumberCol.Name = "CardNumberCol"
        Me.CardNumberCol.ReadOnly = True
        '
        'VisitorFatherNameCol
        '
        Me.VisitorFatherNameCol.DataPropertyName = "VisitorFatherName"
        Me.VisitorFatherNameCol.HeaderText = "نام پدر"
        Me.VisitorFatherNameCol.Name = "VisitorFatherNameCol"
        Me.VisitorFatherNameCol.ReadOnly = True
        '
        'MobileCol
        '
        Me.MobileCol.DataPropertyName = "Mobile"
        Me.MobileCol.HeaderText = "شماره همراه"
        Me.MobileCol.Name = "MobileCol"
        Me.MobileCol.ReadOnly = True
        '
        'PhoneNumberCol
        '
        Me.PhoneNumberCol.DataPropertyName = "PhoneNumber"
        Me.PhoneNumberCol.HeaderText = "تلفن ثابت"
        Me.PhoneNumberCol.Name = "PhoneNumberCol"
        Me.PhoneNumberCol.ReadOnly = True
        '
        'PrintRequestButt
        '
        Me.PrintRequestButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PrintRequestButt.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PrintRequestButt.Location = New System.Drawing.Point(93, 596)
        Me.PrintRequestButt.Name = "PrintRequestButt"
        Me.PrintRequestButt.Size = New System.Drawing.Size(138, 32)
        Me.PrintRequestButt.TabIndex = 445
        Me.PrintRequestButt.Text = "چاپ درخواست"
        Me.PrintRequestButt.UseVisualStyleBackColor = True
        Me.PrintRequestButt.Visible = False
        '
        'RejectButt
        '
        Me.RejectButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RejectButt.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RejectButt.Location = New System.Drawing.Point(237, 596)
        Me.RejectButt.Name = "RejectButt"
        Me.RejectButt.Size = New System.Drawing.Size(87, 32)
        Me.RejectButt.TabIndex = 446
        Me.RejectButt.Text = "رد درخواست"
        Me.RejectButt.UseVisualStyleBackColor = True
        Me.RejectButt.Visible = False
        '
        'IDCol
        '
        Me.IDCol.DataPropertyName = "ID"
        Me.IDCol.Frozen = True
        Me.IDCol.HeaderText = "IDCol"
        Me.IDCol.Name = "IDCol"
        Me.IDCol.ReadOnly = True
        Me.IDCol.Visible = False
        '
        'FactureIDCol
        '
        Me.FactureIDCol.DataPropertyName = "FactureID"
        Me.FactureIDCol.Frozen = True
        Me.FactureIDCol.HeaderText = "FactureIDCol"
        Me.FactureIDCol.Name = "FactureIDCol"
        Me.FactureIDCol.ReadOnly = True
        Me.FactureIDCol.Visible = False
        '
        'MuseumIDCol
        '
        Me.MuseumIDCol.DataPropertyName = "MuseumID"
        Me.MuseumIDCol.Frozen = True
        Me.MuseumIDCol.HeaderText = "کد"
        Me.MuseumIDCol.Name = "MuseumIDCol"
        Me.MuseumIDCol.ReadOnly = True
        Me.MuseumIDCol.Visible = False
        Me.MuseumIDCol.Width = 35
        '
        'TopicCol
        '
        Me.TopicCol.DataPropertyName = "Topic"
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TopicCol.DefaultCellStyle = DataGridViewCellStyle9
        Me.TopicCol.Frozen = True
        Me.TopicCol.HeaderText = "نام"
        Me.TopicCol.Name = "TopicCol"
        Me.TopicCol.ReadOnly = True
        Me.TopicCol.Width = 200
        '
        'PriceCol
        '
        Me.PriceCol.DataPropertyName = "Price"
        DataGridViewCellStyle10.Format = "N0"
        Me.PriceCol.DefaultCellStyle = DataGridViewCellStyle10
        Me.PriceCol.HeaderText = "مبلغ"
        Me.PriceCol.Name = "PriceCol"
        Me.PriceCol.ReadOnly = True
        Me.PriceCol.Width = 80
        '
        'DiscountCol
        '
        Me.DiscountCol.DataPropertyName = "Discount"
        DataGridViewCellStyle11.Format = "N0"
        Me.DiscountCol.DefaultCellStyle = DataGridViewCellStyle11
        Me.DiscountCol.HeaderText = "تخفیف"
        Me.DiscountCol.Name = "DiscountCol"
        Me.DiscountCol.ReadOnly = True
        Me.DiscountCol.Width = 50
        '
        'NumberCol
        '
        Me.NumberCol.DataPropertyName = "Number"
        Me.NumberCol.HeaderText = "تعداد"
        Me.NumberCol.Name = "NumberCol"
        Me.NumberCol.ReadOnly = True
        Me.NumberCol.Width = 50
        '
        'UsedNumberCol
        '
        Me.UsedNumberCol.DataPropertyName = "UsedNumber"
        Me.UsedNumberCol.HeaderText = "باطل"
        Me.UsedNumberCol.Name = "UsedNumberCol"
        Me.UsedNumberCol.ReadOnly = True
        Me.UsedNumberCol.Width = 50
        '
        'UsedCol
        '
        Me.UsedCol.DataPropertyName = "Used"
        Me.UsedCol.HeaderText = "باطل"
        Me.UsedCol.Name = "UsedCol"
        Me.UsedCol.ReadOnly = True
        Me.UsedCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.UsedCol.Width = 50
        '
        'CheckedDateCol
        '
        Me.CheckedDateCol.DataPropertyName = "CheckedDate"
        DataGridViewCellStyle12.Format = "####/##/##"
        Me.CheckedDateCol.DefaultCellStyle = DataGridViewCellStyle12
        Me.CheckedDateCol.HeaderText = "تاریخ"
        Me.CheckedDateCol.MaxInputLength = 10
        Me.CheckedDateCol.Name = "CheckedDateCol"
        Me.CheckedDateCol.ReadOnly = True
        '
        'CheckedTimeCol
        '
        Me.CheckedTimeCol.DataPropertyName = "CheckedTime"
        DataGridViewCellStyle13.Format = "#0:00"
        Me.CheckedTimeCol.DefaultCellStyle = DataGridViewCellStyle13
        Me.CheckedTimeCol.HeaderText = "زمان"
        Me.CheckedTimeCol.MaxInputLength = 5
        Me.CheckedTimeCol.Name = "CheckedTimeCol"
        Me.CheckedTimeCol.ReadOnly = True
        Me.CheckedTimeCol.Width = 60
        '
        'DisPerCol
        '
        Me.DisPerCol.DataPropertyName = "DisPer"
        Me.DisPerCol.HeaderText = "%تخفیف"
        Me.DisPerCol.Name = "DisPerCol"
        Me.DisPerCol.ReadOnly = True
        Me.DisPerCol.Visible = False
        Me.DisPerCol.Width = 50
        '
        'SelectedFacture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(659, 630)
        Me.Controls.Add(Me.RejectButt)
        Me.Controls.Add(Me.DGVSpecialCase)
        Me.Controls.Add(Me.AcceptRequestButt)
        Me.Controls.Add(Me.AcceptCancelButt)
        Me.Controls.Add(Me.DGVFactureItem)
        Me.Controls.Add(Me.PrintRequestButt)
        Me.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectedFacture"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "فاکتور انتخاب شده"
        CType(Me.DGVFactureItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSpecialCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVFactureItem As System.Windows.Forms.DataGridView
    Friend WithEvents AcceptCancelButt As System.Windows.Forms.Button
    Friend WithEvents AcceptRequestButt As System.Windows.Forms.Button
    Friend WithEvents DGVSpecialCase As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VisitorFullNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VisitorMelliCodeCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VisitorIDCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RequestTypeIDCol As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents PersonalIDCol As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CorroborantPersonalID As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RequestDateCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RequestTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CorroborantDateCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CorroborantTimeCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNumberCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VisitorFatherNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MobileCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneNumberCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintRequestButt As System.Windows.Forms.Button
    Friend WithEvents RejectButt As System.Windows.Forms.Button
    Friend WithEvents IDCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureIDCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MuseumIDCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TopicCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PriceCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscountCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UsedNumberCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UsedCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CheckedDateCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckedTimeCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DisPerCol As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
