Partial Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CancelTicketButton = New System.Windows.Forms.Button()
        Me.EntryTextBox1 = New System.Windows.Forms.TextBox()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.CommandButton3 = New System.Windows.Forms.Button()
        Me.CommandButton4 = New System.Windows.Forms.Button()
        Me.EntryTextBox2 = New System.Windows.Forms.TextBox()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.QuantityBox = New System.Windows.Forms.NumericUpDown()
        Me.ContentPanel1 = New System.Windows.Forms.Panel()
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.CommandButton9 = New System.Windows.Forms.Button()
        Me.OptionComboBox4 = New System.Windows.Forms.ComboBox()
        Me.InfoLabel14 = New System.Windows.Forms.Label()
        Me.ContentPanel4 = New System.Windows.Forms.Panel()
        Me.ChoiceRadioButton5 = New System.Windows.Forms.RadioButton()
        Me.InfoLabel13 = New System.Windows.Forms.Label()
        Me.ChoiceRadioButton6 = New System.Windows.Forms.RadioButton()
        Me.ContentPanel3 = New System.Windows.Forms.Panel()
        Me.ChoiceRadioButton3 = New System.Windows.Forms.RadioButton()
        Me.InfoLabel12 = New System.Windows.Forms.Label()
        Me.ChoiceRadioButton4 = New System.Windows.Forms.RadioButton()
        Me.CommandButton8 = New System.Windows.Forms.Button()
        Me.DiscountCombo = New System.Windows.Forms.ComboBox()
        Me.CommandButton7 = New System.Windows.Forms.Button()
        Me.OptionComboBox2 = New System.Windows.Forms.ComboBox()
        Me.InfoLabel10 = New System.Windows.Forms.Label()
        Me.CommandButton6 = New System.Windows.Forms.Button()
        Me.InfoLabel8 = New System.Windows.Forms.Label()
        Me.EntryTextBox3 = New System.Windows.Forms.TextBox()
        Me.InfoLabel6 = New System.Windows.Forms.Label()
        Me.InfoLabel7 = New System.Windows.Forms.Label()
        Me.AmountRadio = New System.Windows.Forms.RadioButton()
        Me.ChoiceRadioButton1 = New System.Windows.Forms.RadioButton()
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.InfoLabel4 = New System.Windows.Forms.Label()
        Me.InfoLabel1 = New System.Windows.Forms.Label()
        Me.InfoLabel11 = New System.Windows.Forms.Label()
        Me.InfoLabel9 = New System.Windows.Forms.Label()
        Me.InfoLabel5 = New System.Windows.Forms.Label()
        Me.InfoLabel2 = New System.Windows.Forms.Label()
        Me.InfoLabel3 = New System.Windows.Forms.Label()
        Me.ContentPanel2 = New System.Windows.Forms.Panel()
        Me.CommandButton11 = New System.Windows.Forms.Button()
        Me.CommandButton10 = New System.Windows.Forms.Button()
        Me.CreditCard = New System.Windows.Forms.CheckBox()
        CType(Me.QuantityBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel1.SuspendLayout()
        Me.ContentPanel4.SuspendLayout()
        Me.ContentPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelTicketButton
        '
        Me.CancelTicketButton.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CancelTicketButton.Location = New System.Drawing.Point(46, 407)
        Me.CancelTicketButton.Name = "RequestDelTicketButt"
        Me.CancelTicketButton.Size = New System.Drawing.Size(108, 31)
        Me.CancelTicketButton.TabIndex = 41
        Me.CancelTicketButton.Text = "درخواست لغو"
        Me.CancelTicketButton.UseVisualStyleBackColor = True
        '
        'EntryTextBox1
        '
        Me.EntryTextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EntryTextBox1.Location = New System.Drawing.Point(46, 549)
        Me.EntryTextBox1.Name = "TCashTxt"
        Me.EntryTextBox1.ReadOnly = True
        Me.EntryTextBox1.Size = New System.Drawing.Size(108, 31)
        Me.EntryTextBox1.TabIndex = 40
        Me.EntryTextBox1.Text = "125000"
        Me.EntryTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.EntryTextBox1.Visible = False
        '
        'CommandButton2
        '
        Me.CommandButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CommandButton2.Location = New System.Drawing.Point(45, 583)
        Me.CommandButton2.Name = "CashButt"
        Me.CommandButton2.Size = New System.Drawing.Size(109, 36)
        Me.CommandButton2.TabIndex = 39
        Me.CommandButton2.Text = "موجودی صندوق"
        Me.CommandButton2.UseVisualStyleBackColor = True
        Me.CommandButton2.Visible = False
        '
        'CommandButton3
        '
        Me.CommandButton3.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton3.Location = New System.Drawing.Point(45, 339)
        Me.CommandButton3.Name = "LoadTicketButt"
        Me.CommandButton3.Size = New System.Drawing.Size(109, 37)
        Me.CommandButton3.TabIndex = 37
        Me.CommandButton3.Text = "افزودن موزه"
        Me.CommandButton3.UseVisualStyleBackColor = True
        '
        'CommandButton4
        '
        Me.CommandButton4.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton4.Location = New System.Drawing.Point(46, 376)
        Me.CommandButton4.Name = "RePrintButt"
        Me.CommandButton4.Size = New System.Drawing.Size(108, 31)
        Me.CommandButton4.TabIndex = 36
        Me.CommandButton4.Text = "چاپ مجدد"
        Me.CommandButton4.UseVisualStyleBackColor = True
        '
        'EntryTextBox2
        '
        Me.EntryTextBox2.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EntryTextBox2.Location = New System.Drawing.Point(46, 155)
        Me.EntryTextBox2.Name = "TPriceTxt"
        Me.EntryTextBox2.ReadOnly = True
        Me.EntryTextBox2.Size = New System.Drawing.Size(108, 36)
        Me.EntryTextBox2.TabIndex = 35
        Me.EntryTextBox2.Text = "0"
        Me.EntryTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommandButton5
        '
        Me.CommandButton5.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton5.Location = New System.Drawing.Point(104, 263)
        Me.CommandButton5.Name = "SaveFactureButt"
        Me.CommandButton5.Size = New System.Drawing.Size(50, 33)
        Me.CommandButton5.TabIndex = 34
        Me.CommandButton5.Text = "تأیید"
        Me.CommandButton5.UseVisualStyleBackColor = True
        '
        'QuantityBox
        '
        Me.QuantityBox.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.QuantityBox.Location = New System.Drawing.Point(46, 81)
        Me.QuantityBox.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.QuantityBox.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.QuantityBox.Name = "NUDNumber"
        Me.QuantityBox.Size = New System.Drawing.Size(108, 36)
        Me.QuantityBox.TabIndex = 42
        Me.QuantityBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.QuantityBox.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ContentPanel1
        '
        Me.ContentPanel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ContentPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ContentPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ContentPanel1.Controls.Add(Me.CommandButton10)
        Me.ContentPanel1.Controls.Add(Me.CommandButton11)
        Me.ContentPanel1.Controls.Add(Me.CustomerNameLabel)
        Me.ContentPanel1.Controls.Add(Me.CommandButton9)
        Me.ContentPanel1.Controls.Add(Me.OptionComboBox4)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel14)
        Me.ContentPanel1.Controls.Add(Me.ContentPanel4)
        Me.ContentPanel1.Controls.Add(Me.ContentPanel3)
        Me.ContentPanel1.Controls.Add(Me.CommandButton8)
        Me.ContentPanel1.Controls.Add(Me.DiscountCombo)
        Me.ContentPanel1.Controls.Add(Me.CommandButton7)
        Me.ContentPanel1.Controls.Add(Me.OptionComboBox2)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel10)
        Me.ContentPanel1.Controls.Add(Me.CommandButton6)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel8)
        Me.ContentPanel1.Controls.Add(Me.EntryTextBox3)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel6)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel7)
        Me.ContentPanel1.Controls.Add(Me.AmountRadio)
        Me.ContentPanel1.Controls.Add(Me.ChoiceRadioButton1)
        Me.ContentPanel1.Controls.Add(Me.CategoryComboBox)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel4)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel1)
        Me.ContentPanel1.Controls.Add(Me.QuantityBox)
        Me.ContentPanel1.Controls.Add(Me.CancelTicketButton)
        Me.ContentPanel1.Controls.Add(Me.EntryTextBox1)
        Me.ContentPanel1.Controls.Add(Me.CommandButton5)
        Me.ContentPanel1.Controls.Add(Me.CommandButton2)
        Me.ContentPanel1.Controls.Add(Me.EntryTextBox2)
        Me.ContentPanel1.Controls.Add(Me.CommandButton4)
        Me.ContentPanel1.Controls.Add(Me.CommandButton3)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel11)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel9)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel5)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel2)
        Me.ContentPanel1.Controls.Add(Me.InfoLabel3)
        Me.ContentPanel1.Controls.Add(Me.CreditCard)
        Me.ContentPanel1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ContentPanel1.Location = New System.Drawing.Point(688, 22)
        Me.ContentPanel1.Name = "Panel1"
        Me.ContentPanel1.Size = New System.Drawing.Size(289, 702)
        Me.ContentPanel1.TabIndex = 43
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.AutoSize = True
        Me.CustomerNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.CustomerNameLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CustomerNameLabel.Location = New System.Drawing.Point(153, 267)
        Me.CustomerNameLabel.Name = "Lb_CustomerName"
        Me.CustomerNameLabel.Size = New System.Drawing.Size(25, 24)
        Me.CustomerNameLabel.TabIndex = 446
        Me.CustomerNameLabel.Text = "آقا:"
        '
        'CommandButton9
        '
        Me.CommandButton9.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton9.Location = New System.Drawing.Point(45, 297)
        Me.CommandButton9.Name = "Butt_SelectSubscriber"
        Me.CommandButton9.Size = New System.Drawing.Size(53, 42)
        Me.CommandButton9.TabIndex = 445
        Me.CommandButton9.Text = "انتخاب مشترک"
        Me.CommandButton9.UseVisualStyleBackColor = True
        '
        'OptionComboBox4
        '
        Me.OptionComboBox4.FormattingEnabled = True
        Me.OptionComboBox4.Location = New System.Drawing.Point(46, 225)
        Me.OptionComboBox4.Name = "CBPartner"
        Me.OptionComboBox4.Size = New System.Drawing.Size(108, 32)
        Me.OptionComboBox4.TabIndex = 443
        '
        'InfoLabel14
        '
        Me.InfoLabel14.AutoSize = True
        Me.InfoLabel14.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel14.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel14.Location = New System.Drawing.Point(153, 224)
        Me.InfoLabel14.Name = "LbPartner"
        Me.InfoLabel14.Size = New System.Drawing.Size(102, 31)
        Me.InfoLabel14.TabIndex = 444
        Me.InfoLabel14.Text = "شرکت همکار:"
        '
        'ContentPanel4
        '
        Me.ContentPanel4.Controls.Add(Me.ChoiceRadioButton5)
        Me.ContentPanel4.Controls.Add(Me.InfoLabel13)
        Me.ContentPanel4.Controls.Add(Me.ChoiceRadioButton6)
        Me.ContentPanel4.Location = New System.Drawing.Point(18, 508)
        Me.ContentPanel4.Name = "Panel4"
        Me.ContentPanel4.Size = New System.Drawing.Size(254, 35)
        Me.ContentPanel4.TabIndex = 442
        Me.ContentPanel4.Visible = False
        '
        'ChoiceRadioButton5
        '
        Me.ChoiceRadioButton5.AutoSize = True
        Me.ChoiceRadioButton5.Location = New System.Drawing.Point(14, 4)
        Me.ChoiceRadioButton5.Name = "RBSeperately"
        Me.ChoiceRadioButton5.Size = New System.Drawing.Size(50, 28)
        Me.ChoiceRadioButton5.TabIndex = 439
        Me.ChoiceRadioButton5.TabStop = True
        Me.ChoiceRadioButton5.Text = "مجزا"
        Me.ChoiceRadioButton5.UseVisualStyleBackColor = True
        '
        'InfoLabel13
        '
        Me.InfoLabel13.AutoSize = True
        Me.InfoLabel13.Location = New System.Drawing.Point(135, 4)
        Me.InfoLabel13.Name = "Label5"
        Me.InfoLabel13.Size = New System.Drawing.Size(112, 24)
        Me.InfoLabel13.TabIndex = 440
        Me.InfoLabel13.Text = "چاپ بلیط به صورت:"
        '
        'ChoiceRadioButton6
        '
        Me.ChoiceRadioButton6.AutoSize = True
        Me.ChoiceRadioButton6.Location = New System.Drawing.Point(67, 4)
        Me.ChoiceRadioButton6.Name = "RBTotally"
        Me.ChoiceRadioButton6.Size = New System.Drawing.Size(62, 28)
        Me.ChoiceRadioButton6.TabIndex = 438
        Me.ChoiceRadioButton6.TabStop = True
        Me.ChoiceRadioButton6.Text = "مجتمع"
        Me.ChoiceRadioButton6.UseVisualStyleBackColor = True
        '
        'ContentPanel3
        '
        Me.ContentPanel3.Controls.Add(Me.ChoiceRadioButton3)
        Me.ContentPanel3.Controls.Add(Me.InfoLabel12)
        Me.ContentPanel3.Controls.Add(Me.ChoiceRadioButton4)
        Me.ContentPanel3.Location = New System.Drawing.Point(18, 470)
        Me.ContentPanel3.Name = "Panel3"
        Me.ContentPanel3.Size = New System.Drawing.Size(254, 35)
        Me.ContentPanel3.TabIndex = 441
        Me.ContentPanel3.Visible = False
        '
        'ChoiceRadioButton3
        '
        Me.ChoiceRadioButton3.AutoSize = True
        Me.ChoiceRadioButton3.Location = New System.Drawing.Point(2, 4)
        Me.ChoiceRadioButton3.Name = "RBIndividual"
        Me.ChoiceRadioButton3.Size = New System.Drawing.Size(62, 28)
        Me.ChoiceRadioButton3.TabIndex = 439
        Me.ChoiceRadioButton3.TabStop = True
        Me.ChoiceRadioButton3.Text = "انفرادی"
        Me.ChoiceRadioButton3.UseVisualStyleBackColor = True
        '
        'InfoLabel12
        '
        Me.InfoLabel12.AutoSize = True
        Me.InfoLabel12.Location = New System.Drawing.Point(135, 4)
        Me.InfoLabel12.Name = "Label21"
        Me.InfoLabel12.Size = New System.Drawing.Size(112, 24)
        Me.InfoLabel12.TabIndex = 440
        Me.InfoLabel12.Text = "چاپ بلیط به صورت:"
        '
        'ChoiceRadioButton4
        '
        Me.ChoiceRadioButton4.AutoSize = True
        Me.ChoiceRadioButton4.Location = New System.Drawing.Point(68, 4)
        Me.ChoiceRadioButton4.Name = "RBGroup"
        Me.ChoiceRadioButton4.Size = New System.Drawing.Size(61, 28)
        Me.ChoiceRadioButton4.TabIndex = 438
        Me.ChoiceRadioButton4.TabStop = True
        Me.ChoiceRadioButton4.Text = "گروهی"
        Me.ChoiceRadioButton4.UseVisualStyleBackColor = True
        '
        'CommandButton8
        '
        Me.CommandButton8.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton8.Location = New System.Drawing.Point(46, 438)
        Me.CommandButton8.Name = "RequestRefundButt"
        Me.CommandButton8.Size = New System.Drawing.Size(108, 31)
        Me.CommandButton8.TabIndex = 63
        Me.CommandButton8.Text = "درخواست استرداد"
        Me.CommandButton8.UseVisualStyleBackColor = True
        '
        'DiscountCombo
        '
        Me.DiscountCombo.FormattingEnabled = True
        Me.DiscountCombo.Location = New System.Drawing.Point(46, 192)
        Me.DiscountCombo.Name = "CBProvince"
        Me.DiscountCombo.Size = New System.Drawing.Size(108, 32)
        Me.DiscountCombo.TabIndex = 61
        '
        'CommandButton7
        '
        Me.CommandButton7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CommandButton7.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton7.Location = New System.Drawing.Point(45, 655)
        Me.CommandButton7.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.CommandButton7.Name = "OKButt"
        Me.CommandButton7.Size = New System.Drawing.Size(109, 34)
        Me.CommandButton7.TabIndex = 58
        Me.CommandButton7.TabStop = False
        Me.CommandButton7.Text = "تأیید"
        Me.CommandButton7.UseVisualStyleBackColor = True
        Me.CommandButton7.Visible = False
        '
        'OptionComboBox2
        '
        Me.OptionComboBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OptionComboBox2.FormattingEnabled = True
        Me.OptionComboBox2.Location = New System.Drawing.Point(46, 622)
        Me.OptionComboBox2.Name = "CBTicketbooths"
        Me.OptionComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.OptionComboBox2.Size = New System.Drawing.Size(108, 32)
        Me.OptionComboBox2.TabIndex = 59
        Me.OptionComboBox2.Visible = False
        '
        'InfoLabel10
        '
        Me.InfoLabel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel10.AutoSize = True
        Me.InfoLabel10.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel10.Location = New System.Drawing.Point(165, 625)
        Me.InfoLabel10.Name = "Label11"
        Me.InfoLabel10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.InfoLabel10.Size = New System.Drawing.Size(51, 24)
        Me.InfoLabel10.TabIndex = 60
        Me.InfoLabel10.Text = "موقعیت:"
        Me.InfoLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.InfoLabel10.Visible = False
        '
        'CommandButton6
        '
        Me.CommandButton6.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton6.Location = New System.Drawing.Point(46, 263)
        Me.CommandButton6.Name = "ResetButt"
        Me.CommandButton6.Size = New System.Drawing.Size(52, 33)
        Me.CommandButton6.TabIndex = 57
        Me.CommandButton6.Text = "از نو"
        Me.CommandButton6.UseVisualStyleBackColor = True
        '
        'InfoLabel8
        '
        Me.InfoLabel8.AutoSize = True
        Me.InfoLabel8.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel8.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel8.Location = New System.Drawing.Point(8, 121)
        Me.InfoLabel8.Name = "Label9"
        Me.InfoLabel8.Size = New System.Drawing.Size(36, 28)
        Me.InfoLabel8.TabIndex = 56
        Me.InfoLabel8.Text = "ریال"
        '
        'EntryTextBox3
        '
        Me.EntryTextBox3.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EntryTextBox3.Location = New System.Drawing.Point(46, 118)
        Me.EntryTextBox3.Name = "EntranceFeeTxt"
        Me.EntryTextBox3.ReadOnly = True
        Me.EntryTextBox3.Size = New System.Drawing.Size(108, 36)
        Me.EntryTextBox3.TabIndex = 54
        Me.EntryTextBox3.Text = "0"
        Me.EntryTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'InfoLabel6
        '
        Me.InfoLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel6.AutoSize = True
        Me.InfoLabel6.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel6.Location = New System.Drawing.Point(10, 552)
        Me.InfoLabel6.Name = "Label8"
        Me.InfoLabel6.Size = New System.Drawing.Size(32, 24)
        Me.InfoLabel6.TabIndex = 53
        Me.InfoLabel6.Text = "ریال"
        Me.InfoLabel6.Visible = False
        '
        'InfoLabel7
        '
        Me.InfoLabel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel7.AutoSize = True
        Me.InfoLabel7.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel7.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel7.Location = New System.Drawing.Point(160, 552)
        Me.InfoLabel7.Name = "Label7"
        Me.InfoLabel7.Size = New System.Drawing.Size(112, 28)
        Me.InfoLabel7.TabIndex = 52
        Me.InfoLabel7.Text = "موجودی صندوق:"
        Me.InfoLabel7.Visible = False
        '
        'AmountRadio
        '
        Me.AmountRadio.AutoSize = True
        Me.AmountRadio.BackColor = System.Drawing.Color.Transparent
        Me.AmountRadio.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.AmountRadio.Location = New System.Drawing.Point(46, 6)
        Me.AmountRadio.Name = "RBForeing"
        Me.AmountRadio.Size = New System.Drawing.Size(79, 35)
        Me.AmountRadio.TabIndex = 51
        Me.AmountRadio.Text = "خارجی"
        Me.AmountRadio.UseVisualStyleBackColor = False
        '
        'ChoiceRadioButton1
        '
        Me.ChoiceRadioButton1.AutoSize = True
        Me.ChoiceRadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.ChoiceRadioButton1.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ChoiceRadioButton1.Location = New System.Drawing.Point(132, 6)
        Me.ChoiceRadioButton1.Name = "RBIranian"
        Me.ChoiceRadioButton1.Size = New System.Drawing.Size(67, 35)
        Me.ChoiceRadioButton1.TabIndex = 50
        Me.ChoiceRadioButton1.Text = "ایرانی"
        Me.ChoiceRadioButton1.UseVisualStyleBackColor = False
        '
        'CategoryComboBox
        '
        Me.CategoryComboBox.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CategoryComboBox.FormattingEnabled = True
        Me.CategoryComboBox.Location = New System.Drawing.Point(10, 44)
        Me.CategoryComboBox.Name = "CBCustomerCategory"
        Me.CategoryComboBox.Size = New System.Drawing.Size(144, 36)
        Me.CategoryComboBox.TabIndex = 48
        '
        'InfoLabel4
        '
        Me.InfoLabel4.AutoSize = True
        Me.InfoLabel4.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel4.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel4.Location = New System.Drawing.Point(16, 84)
        Me.InfoLabel4.Name = "Label4"
        Me.InfoLabel4.Size = New System.Drawing.Size(28, 28)
        Me.InfoLabel4.TabIndex = 46
        Me.InfoLabel4.Text = "نفر"
        '
        'InfoLabel1
        '
        Me.InfoLabel1.AutoSize = True
        Me.InfoLabel1.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel1.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel1.Location = New System.Drawing.Point(8, 158)
        Me.InfoLabel1.Name = "Label3"
        Me.InfoLabel1.Size = New System.Drawing.Size(36, 28)
        Me.InfoLabel1.TabIndex = 45
        Me.InfoLabel1.Text = "ریال"
        '
        'InfoLabel11
        '
        Me.InfoLabel11.AutoSize = True
        Me.InfoLabel11.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel11.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel11.Location = New System.Drawing.Point(153, 191)
        Me.InfoLabel11.Name = "LabProvince"
        Me.InfoLabel11.Size = New System.Drawing.Size(53, 31)
        Me.InfoLabel11.TabIndex = 62
        Me.InfoLabel11.Text = "استان:"
        '
        'InfoLabel9
        '
        Me.InfoLabel9.AutoSize = True
        Me.InfoLabel9.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel9.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel9.Location = New System.Drawing.Point(153, 120)
        Me.InfoLabel9.Name = "Label10"
        Me.InfoLabel9.Size = New System.Drawing.Size(60, 31)
        Me.InfoLabel9.TabIndex = 55
        Me.InfoLabel9.Text = "ورودیه:"
        '
        'InfoLabel5
        '
        Me.InfoLabel5.AutoSize = True
        Me.InfoLabel5.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel5.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel5.Location = New System.Drawing.Point(153, 43)
        Me.InfoLabel5.Name = "Label6"
        Me.InfoLabel5.Size = New System.Drawing.Size(130, 31)
        Me.InfoLabel5.TabIndex = 49
        Me.InfoLabel5.Text = "گونه بازدید کننده:"
        '
        'InfoLabel2
        '
        Me.InfoLabel2.AutoSize = True
        Me.InfoLabel2.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel2.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel2.Location = New System.Drawing.Point(153, 157)
        Me.InfoLabel2.Name = "Label2"
        Me.InfoLabel2.Size = New System.Drawing.Size(82, 31)
        Me.InfoLabel2.TabIndex = 44
        Me.InfoLabel2.Text = "جمع مبلغ:"
        '
        'InfoLabel3
        '
        Me.InfoLabel3.AutoSize = True
        Me.InfoLabel3.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel3.Font = New System.Drawing.Font("B Nazanin", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.InfoLabel3.Location = New System.Drawing.Point(153, 82)
        Me.InfoLabel3.Name = "Label1"
        Me.InfoLabel3.Size = New System.Drawing.Size(49, 31)
        Me.InfoLabel3.TabIndex = 43
        Me.InfoLabel3.Text = "تعداد:"
        '
        'ContentPanel2
        '
        Me.ContentPanel2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ContentPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ContentPanel2.Location = New System.Drawing.Point(33, 22)
        Me.ContentPanel2.Name = "Panel2"
        Me.ContentPanel2.Size = New System.Drawing.Size(649, 702)
        Me.ContentPanel2.TabIndex = 44
        '
        'CommandButton11
        '
        Me.CommandButton11.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton11.Location = New System.Drawing.Point(104, 297)
        Me.CommandButton11.Name = "Butt_AddSubscriber"
        Me.CommandButton11.Size = New System.Drawing.Size(50, 42)
        Me.CommandButton11.TabIndex = 447
        Me.CommandButton11.Text = "افزودن مشترک"
        Me.CommandButton11.UseVisualStyleBackColor = True
        '
        'CommandButton10
        '
        Me.CommandButton10.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CommandButton10.Location = New System.Drawing.Point(160, 297)
        Me.CommandButton10.Name = "Butt_Record"
        Me.CommandButton10.Size = New System.Drawing.Size(69, 42)
        Me.CommandButton10.TabIndex = 448
        Me.CommandButton10.Text = "سوابق"
        Me.CommandButton10.UseVisualStyleBackColor = True
        '
        'CreditCard
        '
        Me.CreditCard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CreditCard.Location = New System.Drawing.Point(45, 622)
        Me.CreditCard.Name = "CreditCard"
        Me.CreditCard.Size = New System.Drawing.Size(109, 24)
        Me.CreditCard.TabIndex = 449
        Me.CreditCard.Text = "اعتباری"
        Me.CreditCard.UseVisualStyleBackColor = True
        Me.CreditCard.Visible = False
        '
        'TicketOfficeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(989, 736)
        Me.ControlBox = False
        Me.Controls.Add(Me.ContentPanel2)
        Me.Controls.Add(Me.ContentPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TicketOfficeForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "TicketOfficeForm"
        CType(Me.QuantityBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel1.ResumeLayout(False)
        Me.ContentPanel1.PerformLayout()
        Me.ContentPanel4.ResumeLayout(False)
        Me.ContentPanel4.PerformLayout()
        Me.ContentPanel3.ResumeLayout(False)
        Me.ContentPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
