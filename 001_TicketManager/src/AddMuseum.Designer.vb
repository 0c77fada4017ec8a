<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddMuseum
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddMuseum))
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.Label2Control = New System.Windows.Forms.Label()
        Me.TopicTextBox = New System.Windows.Forms.TextBox()
        Me.AttachImageButton = New System.Windows.Forms.Button()
        Me.Label10Control = New System.Windows.Forms.Label()
        Me.ProductPictureBox = New System.Windows.Forms.PictureBox()
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.BestSellingCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProPosedCheckBox = New System.Windows.Forms.CheckBox()
        Me.PriceTextBox = New System.Windows.Forms.TextBox()
        Me.Label8Control = New System.Windows.Forms.Label()
        Me.Label11Control = New System.Windows.Forms.Label()
        Me.Label15Control = New System.Windows.Forms.Label()
        Me.Label16Control = New System.Windows.Forms.Label()
        Me.ActiveKioskCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label3Control = New System.Windows.Forms.Label()
        Me.Label20Control = New System.Windows.Forms.Label()
        Me.TopicEnTextBox = New System.Windows.Forms.TextBox()
        Me.Label22Control = New System.Windows.Forms.Label()
        Me.TopicArTextBox = New System.Windows.Forms.TextBox()
        Me.MuseumIDTextBox = New System.Windows.Forms.TextBox()
        Me.Label19Control = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.Label21Control = New System.Windows.Forms.Label()
        Me.DescriptionEnTextBox = New System.Windows.Forms.TextBox()
        Me.Label23Control = New System.Windows.Forms.Label()
        Me.DescriptionArTextBox = New System.Windows.Forms.TextBox()
        Me.SelectableCheckBox = New System.Windows.Forms.CheckBox()
        Me.PreparationTimeUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label27Control = New System.Windows.Forms.Label()
        Me.VirtualKeyboardButton = New System.Windows.Forms.Button()
        Me.DiscountPerUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label34Control = New System.Windows.Forms.Label()
        Me.Label35Control = New System.Windows.Forms.Label()
        Me.Label1Control = New System.Windows.Forms.Label()
        Me.PriceForeignTextBox = New System.Windows.Forms.TextBox()
        Me.Label4Control = New System.Windows.Forms.Label()
        Me.Label5Control = New System.Windows.Forms.Label()
        Me.Label6Control = New System.Windows.Forms.Label()
        Me.DiscountTextBox = New System.Windows.Forms.TextBox()
        Me.Label7Control = New System.Windows.Forms.Label()
        Me.Label12Control = New System.Windows.Forms.Label()
        Me.DiscountForeignTextBox = New System.Windows.Forms.TextBox()
        Me.Label13Control = New System.Windows.Forms.Label()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreparationTimeUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiscountPerUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SaveButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SaveButton.Location = New System.Drawing.Point(32, 651)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SaveButton.Name = "SaveButt"
        Me.SaveButton.Size = New System.Drawing.Size(249, 43)
        Me.SaveButton.TabIndex = 38
        Me.SaveButton.Text = "ذخیره"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'Label2Control
        '
        Me.Label2Control.AutoSize = True
        Me.Label2Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2Control.Location = New System.Drawing.Point(80, 4)
        Me.Label2Control.Name = "Label2"
        Me.Label2Control.Size = New System.Drawing.Size(26, 24)
        Me.Label2Control.TabIndex = 6
        Me.Label2Control.Text = "نام:"
        '
        'TopicTextBox
        '
        Me.TopicTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TopicTextBox.Location = New System.Drawing.Point(113, 2)
        Me.TopicTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TopicTextBox.MaxLength = 50
        Me.TopicTextBox.Name = "TopicTxt"
        Me.TopicTextBox.Size = New System.Drawing.Size(137, 31)
        Me.TopicTextBox.TabIndex = 1
        '
        'AttachImageButton
        '
        Me.AttachImageButton.BackColor = System.Drawing.Color.Transparent
        Me.AttachImageButton.BackgroundImage = CType(resources.GetObject("AttachIma.BackgroundImage"), System.Drawing.Image)
        Me.AttachImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AttachImageButton.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.AttachImageButton.FlatAppearance.BorderSize = 0
        Me.AttachImageButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.AttachImageButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.AttachImageButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AttachImageButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!)
        Me.AttachImageButton.ForeColor = System.Drawing.Color.Black
        Me.AttachImageButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AttachImageButton.Location = New System.Drawing.Point(138, 616)
        Me.AttachImageButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AttachImageButton.Name = "AttachIma"
        Me.AttachImageButton.Size = New System.Drawing.Size(19, 28)
        Me.AttachImageButton.TabIndex = 35
        Me.AttachImageButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AttachImageButton.UseVisualStyleBackColor = False
        '
        'Label10Control
        '
        Me.Label10Control.AutoSize = True
        Me.Label10Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label10Control.Location = New System.Drawing.Point(37, 507)
        Me.Label10Control.Name = "Label10"
        Me.Label10Control.Size = New System.Drawing.Size(71, 24)
        Me.Label10Control.TabIndex = 393
        Me.Label10Control.Text = "تصویر جنس"
        '
        'ProductPictureBox
        '
        Me.ProductPictureBox.BackColor = System.Drawing.Color.DarkGray
        Me.ProductPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProductPictureBox.Location = New System.Drawing.Point(32, 535)
        Me.ProductPictureBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProductPictureBox.Name = "PicIma"
        Me.ProductPictureBox.Size = New System.Drawing.Size(100, 109)
        Me.ProductPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ProductPictureBox.TabIndex = 392
        Me.ProductPictureBox.TabStop = False
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ActiveCheckBox.Location = New System.Drawing.Point(54, 478)
        Me.ActiveCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ActiveCheckBox.Name = "CBActive"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(52, 28)
        Me.ActiveCheckBox.TabIndex = 31
        Me.ActiveCheckBox.Text = "فعال"
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'BestSellingCheckBox
        '
        Me.BestSellingCheckBox.AutoSize = True
        Me.BestSellingCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.BestSellingCheckBox.Location = New System.Drawing.Point(210, 478)
        Me.BestSellingCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BestSellingCheckBox.Name = "CBBestSelling"
        Me.BestSellingCheckBox.Size = New System.Drawing.Size(68, 28)
        Me.BestSellingCheckBox.TabIndex = 33
        Me.BestSellingCheckBox.Text = "پرفروش"
        Me.BestSellingCheckBox.UseVisualStyleBackColor = True
        '
        'ProPosedCheckBox
        '
        Me.ProPosedCheckBox.AutoSize = True
        Me.ProPosedCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ProPosedCheckBox.Location = New System.Drawing.Point(287, 478)
        Me.ProPosedCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProPosedCheckBox.Name = "CBProPosed"
        Me.ProPosedCheckBox.Size = New System.Drawing.Size(78, 28)
        Me.ProPosedCheckBox.TabIndex = 34
        Me.ProPosedCheckBox.Text = "پیشنهادی"
        Me.ProPosedCheckBox.UseVisualStyleBackColor = True
        '
        'PriceTextBox
        '
        Me.PriceTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PriceTextBox.Location = New System.Drawing.Point(113, 333)
        Me.PriceTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PriceTextBox.MaxLength = 20
        Me.PriceTextBox.Name = "PriceTxt"
        Me.PriceTextBox.Size = New System.Drawing.Size(77, 31)
        Me.PriceTextBox.TabIndex = 14
        '
        'Label8Control
        '
        Me.Label8Control.AutoSize = True
        Me.Label8Control.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label8Control.Location = New System.Drawing.Point(75, 336)
        Me.Label8Control.Name = "Label8"
        Me.Label8Control.Size = New System.Drawing.Size(35, 24)
        Me.Label8Control.TabIndex = 427
        Me.Label8Control.Text = "مبلغ:"
        '
        'Label11Control
        '
        Me.Label11Control.AutoSize = True
        Me.Label11Control.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label11Control.ForeColor = System.Drawing.Color.Red
        Me.Label11Control.Location = New System.Drawing.Point(253, 4)
        Me.Label11Control.Name = "Label11"
        Me.Label11Control.Size = New System.Drawing.Size(26, 29)
        Me.Label11Control.TabIndex = 429
        Me.Label11Control.Text = "*"
        '
        'Label15Control
        '
        Me.Label15Control.AutoSize = True
        Me.Label15Control.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label15Control.ForeColor = System.Drawing.Color.Red
        Me.Label15Control.Location = New System.Drawing.Point(188, 335)
        Me.Label15Control.Name = "Label15"
        Me.Label15Control.Size = New System.Drawing.Size(26, 29)
        Me.Label15Control.TabIndex = 433
        Me.Label15Control.Text = "*"
        '
        'Label16Control
        '
        Me.Label16Control.AutoSize = True
        Me.Label16Control.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label16Control.ForeColor = System.Drawing.Color.Red
        Me.Label16Control.Location = New System.Drawing.Point(103, 505)
        Me.Label16Control.Name = "Label16"
        Me.Label16Control.Size = New System.Drawing.Size(26, 29)
        Me.Label16Control.TabIndex = 434
        Me.Label16Control.Text = "*"
        '
        'ActiveKioskCheckBox
        '
        Me.ActiveKioskCheckBox.AutoSize = True
        Me.ActiveKioskCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.ActiveKioskCheckBox.Location = New System.Drawing.Point(112, 478)
        Me.ActiveKioskCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ActiveKioskCheckBox.Name = "CBActiveKiosk"
        Me.ActiveKioskCheckBox.Size = New System.Drawing.Size(95, 28)
        Me.ActiveKioskCheckBox.TabIndex = 32
        Me.ActiveKioskCheckBox.Text = "فعال کیوسک"
        Me.ActiveKioskCheckBox.UseVisualStyleBackColor = True
        '
        'Label3Control
        '
        Me.Label3Control.AutoSize = True
        Me.Label3Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3Control.Location = New System.Drawing.Point(217, 336)
        Me.Label3Control.Name = "Label3"
        Me.Label3Control.Size = New System.Drawing.Size(32, 24)
        Me.Label3Control.TabIndex = 439
        Me.Label3Control.Text = "ریال"
        '
        'Label20Control
        '
        Me.Label20Control.AutoSize = True
        Me.Label20Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label20Control.Location = New System.Drawing.Point(40, 39)
        Me.Label20Control.Name = "Label20"
        Me.Label20Control.Size = New System.Drawing.Size(70, 24)
        Me.Label20Control.TabIndex = 448
        Me.Label20Control.Text = "نام انگلیسی:"
        '
        'TopicEnTextBox
        '
        Me.TopicEnTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TopicEnTextBox.Location = New System.Drawing.Point(112, 36)
        Me.TopicEnTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TopicEnTextBox.MaxLength = 50
        Me.TopicEnTextBox.Name = "TopicEnTxt"
        Me.TopicEnTextBox.Size = New System.Drawing.Size(137, 31)
        Me.TopicEnTextBox.TabIndex = 3
        '
        'Label22Control
        '
        Me.Label22Control.AutoSize = True
        Me.Label22Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label22Control.Location = New System.Drawing.Point(55, 73)
        Me.Label22Control.Name = "Label22"
        Me.Label22Control.Size = New System.Drawing.Size(55, 24)
        Me.Label22Control.TabIndex = 451
        Me.Label22Control.Text = "نام عربی:"
        '
        'TopicArTextBox
        '
        Me.TopicArTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TopicArTextBox.Location = New System.Drawing.Point(113, 70)
        Me.TopicArTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TopicArTextBox.MaxLength = 50
        Me.TopicArTextBox.Name = "TopicArTxt"
        Me.TopicArTextBox.Size = New System.Drawing.Size(137, 31)
        Me.TopicArTextBox.TabIndex = 4
        '
        'MuseumIDTextBox
        '
        Me.MuseumIDTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.MuseumIDTextBox.Location = New System.Drawing.Point(250, 395)
        Me.MuseumIDTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MuseumIDTextBox.MaxLength = 50
        Me.MuseumIDTextBox.Name = "MuseumIDTxt"
        Me.MuseumIDTextBox.Size = New System.Drawing.Size(118, 31)
        Me.MuseumIDTextBox.TabIndex = 28
        Me.MuseumIDTextBox.Visible = False
        '
        'Label19Control
        '
        Me.Label19Control.AutoSize = True
        Me.Label19Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label19Control.Location = New System.Drawing.Point(47, 107)
        Me.Label19Control.Name = "Label19"
        Me.Label19Control.Size = New System.Drawing.Size(60, 24)
        Me.Label19Control.TabIndex = 453
        Me.Label19Control.Text = "توضیحات:"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DescriptionTextBox.Location = New System.Drawing.Point(113, 105)
        Me.DescriptionTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DescriptionTextBox.MaxLength = 250
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = "DesTxt"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(256, 60)
        Me.DescriptionTextBox.TabIndex = 452
        '
        'Label21Control
        '
        Me.Label21Control.AutoSize = True
        Me.Label21Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label21Control.Location = New System.Drawing.Point(3, 173)
        Me.Label21Control.Name = "Label21"
        Me.Label21Control.Size = New System.Drawing.Size(104, 24)
        Me.Label21Control.TabIndex = 455
        Me.Label21Control.Text = "توضیحات انگلیسی:"
        '
        'DescriptionEnTextBox
        '
        Me.DescriptionEnTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DescriptionEnTextBox.Location = New System.Drawing.Point(113, 170)
        Me.DescriptionEnTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DescriptionEnTextBox.MaxLength = 250
        Me.DescriptionEnTextBox.Multiline = True
        Me.DescriptionEnTextBox.Name = "DesEnTxt"
        Me.DescriptionEnTextBox.Size = New System.Drawing.Size(256, 60)
        Me.DescriptionEnTextBox.TabIndex = 454
        '
        'Label23Control
        '
        Me.Label23Control.AutoSize = True
        Me.Label23Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label23Control.Location = New System.Drawing.Point(18, 238)
        Me.Label23Control.Name = "Label23"
        Me.Label23Control.Size = New System.Drawing.Size(89, 24)
        Me.Label23Control.TabIndex = 457
        Me.Label23Control.Text = "توضیحات عربی:"
        '
        'DescriptionArTextBox
        '
        Me.DescriptionArTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DescriptionArTextBox.Location = New System.Drawing.Point(113, 235)
        Me.DescriptionArTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DescriptionArTextBox.MaxLength = 250
        Me.DescriptionArTextBox.Multiline = True
        Me.DescriptionArTextBox.Name = "DesArTxt"
        Me.DescriptionArTextBox.Size = New System.Drawing.Size(256, 60)
        Me.DescriptionArTextBox.TabIndex = 456
        '
        'SelectableCheckBox
        '
        Me.SelectableCheckBox.AutoSize = True
        Me.SelectableCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SelectableCheckBox.Location = New System.Drawing.Point(287, 450)
        Me.SelectableCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SelectableCheckBox.Name = "CBSelecteble"
        Me.SelectableCheckBox.Size = New System.Drawing.Size(88, 28)
        Me.SelectableCheckBox.TabIndex = 458
        Me.SelectableCheckBox.Text = "قابل انتخاب"
        Me.SelectableCheckBox.UseVisualStyleBackColor = True
        '
        'PreparationTimeUpDown
        '
        Me.PreparationTimeUpDown.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PreparationTimeUpDown.Location = New System.Drawing.Point(187, 436)
        Me.PreparationTimeUpDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PreparationTimeUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.PreparationTimeUpDown.Name = "NUDPreparationTime"
        Me.PreparationTimeUpDown.Size = New System.Drawing.Size(54, 31)
        Me.PreparationTimeUpDown.TabIndex = 465
        Me.PreparationTimeUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27Control
        '
        Me.Label27Control.AutoSize = True
        Me.Label27Control.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label27Control.Location = New System.Drawing.Point(36, 438)
        Me.Label27Control.Name = "Label27"
        Me.Label27Control.Size = New System.Drawing.Size(154, 24)
        Me.Label27Control.TabIndex = 466
        Me.Label27Control.Text = "زمان تخمینی بازدید (دقیقه):"
        '
        'VirtualKeyboardButton
        '
        Me.VirtualKeyboardButton.AutoSize = True
        Me.VirtualKeyboardButton.BackgroundImage = CType(resources.GetObject("VirtualKeyboardButt.BackgroundImage"), System.Drawing.Image)
        Me.VirtualKeyboardButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.VirtualKeyboardButton.Font = New System.Drawing.Font("B Nazanin", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VirtualKeyboardButton.Location = New System.Drawing.Point(287, 651)
        Me.VirtualKeyboardButton.Name = "VirtualKeyboardButt"
        Me.VirtualKeyboardButton.Size = New System.Drawing.Size(46, 43)
        Me.VirtualKeyboardButton.TabIndex = 476
        Me.VirtualKeyboardButton.UseVisualStyleBackColor = True
        '
        'DiscountPerUpDown
        '
        Me.DiscountPerUpDown.DecimalPlaces = 1
        Me.DiscountPerUpDown.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DiscountPerUpDown.Location = New System.Drawing.Point(300, 299)
        Me.DiscountPerUpDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DiscountPerUpDown.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.DiscountPerUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.DiscountPerUpDown.Name = "NUDDiscountPer"
        Me.DiscountPerUpDown.Size = New System.Drawing.Size(49, 31)
        Me.DiscountPerUpDown.TabIndex = 491
        Me.DiscountPerUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DiscountPerUpDown.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.DiscountPerUpDown.Visible = False
        '
        'Label34Control
        '
        Me.Label34Control.AutoSize = True
        Me.Label34Control.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label34Control.Location = New System.Drawing.Point(249, 302)
        Me.Label34Control.Name = "Label34"
        Me.Label34Control.Size = New System.Drawing.Size(54, 24)
        Me.Label34Control.TabIndex = 492
        Me.Label34Control.Text = "%تخفیف:"
        Me.Label34Control.Visible = False
        '
        'Label35Control
        '
        Me.Label35Control.AutoSize = True
        Me.Label35Control.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label35Control.Location = New System.Drawing.Point(349, 299)
        Me.Label35Control.Name = "Label35"
        Me.Label35Control.Size = New System.Drawing.Size(24, 29)
        Me.Label35Control.TabIndex = 495
        Me.Label35Control.Text = "%"
        Me.Label35Control.Visible = False
        '
        'Label1Control
        '
        Me.Label1Control.AutoSize = True
        Me.Label1Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1Control.Location = New System.Drawing.Point(217, 302)
        Me.Label1Control.Name = "Label1"
        Me.Label1Control.Size = New System.Drawing.Size(32, 24)
        Me.Label1Control.TabIndex = 499
        Me.Label1Control.Text = "ریال"
        '
        'PriceForeignTextBox
        '
        Me.PriceForeignTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PriceForeignTextBox.Location = New System.Drawing.Point(113, 299)
        Me.PriceForeignTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PriceForeignTextBox.MaxLength = 20
        Me.PriceForeignTextBox.Name = "PriceForeignTxt"
        Me.PriceForeignTextBox.Size = New System.Drawing.Size(77, 31)
        Me.PriceForeignTextBox.TabIndex = 496
        '
        'Label4Control
        '
        Me.Label4Control.AutoSize = True
        Me.Label4Control.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label4Control.Location = New System.Drawing.Point(36, 302)
        Me.Label4Control.Name = "Label4"
        Me.Label4Control.Size = New System.Drawing.Size(74, 24)
        Me.Label4Control.TabIndex = 497
        Me.Label4Control.Text = "مبلغ خارجی:"
        '
        'Label5Control
        '
        Me.Label5Control.AutoSize = True
        Me.Label5Control.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label5Control.ForeColor = System.Drawing.Color.Red
        Me.Label5Control.Location = New System.Drawing.Point(188, 301)
        Me.Label5Control.Name = "Label5"
        Me.Label5Control.Size = New System.Drawing.Size(26, 29)
        Me.Label5Control.TabIndex = 498
        Me.Label5Control.Text = "*"
        '
        'Label6Control
        '
        Me.Label6Control.AutoSize = True
        Me.Label6Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6Control.Location = New System.Drawing.Point(217, 370)
        Me.Label6Control.Name = "Label6"
        Me.Label6Control.Size = New System.Drawing.Size(32, 24)
        Me.Label6Control.TabIndex = 503
        Me.Label6Control.Text = "ریال"
        '
        'DiscountTextBox
        '
        Me.DiscountTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DiscountTextBox.Location = New System.Drawing.Point(113, 367)
        Me.DiscountTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DiscountTextBox.MaxLength = 20
        Me.DiscountTextBox.Name = "DiscountTxt"
        Me.DiscountTextBox.Size = New System.Drawing.Size(77, 31)
        Me.DiscountTextBox.TabIndex = 500
        '
        'Label7Control
        '
        Me.Label7Control.AutoSize = True
        Me.Label7Control.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label7Control.Location = New System.Drawing.Point(63, 370)
        Me.Label7Control.Name = "Label7"
        Me.Label7Control.Size = New System.Drawing.Size(47, 24)
        Me.Label7Control.TabIndex = 501
        Me.Label7Control.Text = "تخفیف:"
        '
        'Label12Control
        '
        Me.Label12Control.AutoSize = True
        Me.Label12Control.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label12Control.Location = New System.Drawing.Point(217, 404)
        Me.Label12Control.Name = "Label12"
        Me.Label12Control.Size = New System.Drawing.Size(32, 24)
        Me.Label12Control.TabIndex = 507
        Me.Label12Control.Text = "ریال"
        '
        'DiscountForeignTextBox
        '
        Me.DiscountForeignTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.DiscountForeignTextBox.Location = New System.Drawing.Point(113, 401)
        Me.DiscountForeignTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DiscountForeignTextBox.MaxLength = 20
        Me.DiscountForeignTextBox.Name = "DiscountForeignTxt"
        Me.DiscountForeignTextBox.Size = New System.Drawing.Size(77, 31)
        Me.DiscountForeignTextBox.TabIndex = 504
        '
        'Label13Control
        '
        Me.Label13Control.AutoSize = True
        Me.Label13Control.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.Label13Control.Location = New System.Drawing.Point(24, 404)
        Me.Label13Control.Name = "Label13"
        Me.Label13Control.Size = New System.Drawing.Size(86, 24)
        Me.Label13Control.TabIndex = 505
        Me.Label13Control.Text = "تخفیف خارجی:"
        '
        'AddMuseum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 699)
        Me.Controls.Add(Me.Label12Control)
        Me.Controls.Add(Me.DiscountForeignTextBox)
        Me.Controls.Add(Me.Label13Control)
        Me.Controls.Add(Me.Label6Control)
        Me.Controls.Add(Me.DiscountTextBox)
        Me.Controls.Add(Me.Label7Control)
        Me.Controls.Add(Me.Label1Control)
        Me.Controls.Add(Me.PriceForeignTextBox)
        Me.Controls.Add(Me.Label4Control)
        Me.Controls.Add(Me.Label5Control)
        Me.Controls.Add(Me.DiscountPerUpDown)
        Me.Controls.Add(Me.Label34Control)
        Me.Controls.Add(Me.Label35Control)
        Me.Controls.Add(Me.VirtualKeyboardButton)
        Me.Controls.Add(Me.PreparationTimeUpDown)
        Me.Controls.Add(Me.SelectableCheckBox)
        Me.Controls.Add(Me.Label23Control)
        Me.Controls.Add(Me.DescriptionArTextBox)
        Me.Controls.Add(Me.Label21Control)
        Me.Controls.Add(Me.DescriptionEnTextBox)
        Me.Controls.Add(Me.Label19Control)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(Me.MuseumIDTextBox)
        Me.Controls.Add(Me.Label22Control)
        Me.Controls.Add(Me.TopicArTextBox)
        Me.Controls.Add(Me.Label20Control)
        Me.Controls.Add(Me.TopicEnTextBox)
        Me.Controls.Add(Me.Label3Control)
        Me.Controls.Add(Me.ActiveKioskCheckBox)
        Me.Controls.Add(Me.Label16Control)
        Me.Controls.Add(Me.Label11Control)
        Me.Controls.Add(Me.PriceTextBox)
        Me.Controls.Add(Me.Label8Control)
        Me.Controls.Add(Me.ProPosedCheckBox)
        Me.Controls.Add(Me.BestSellingCheckBox)
        Me.Controls.Add(Me.ActiveCheckBox)
        Me.Controls.Add(Me.Label10Control)
        Me.Controls.Add(Me.ProductPictureBox)
        Me.Controls.Add(Me.AttachImageButton)
        Me.Controls.Add(Me.Label2Control)
        Me.Controls.Add(Me.TopicTextBox)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.Label27Control)
        Me.Controls.Add(Me.Label15Control)
        Me.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddMuseum"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "افزودن موزه جدید"
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreparationTimeUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiscountPerUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents Label2Control As System.Windows.Forms.Label
    Friend WithEvents TopicTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AttachImageButton As System.Windows.Forms.Button
    Friend WithEvents Label10Control As System.Windows.Forms.Label
    Friend WithEvents ProductPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BestSellingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProPosedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8Control As System.Windows.Forms.Label
    Friend WithEvents Label11Control As System.Windows.Forms.Label
    Friend WithEvents Label15Control As System.Windows.Forms.Label
    Friend WithEvents Label16Control As System.Windows.Forms.Label
    Friend WithEvents ActiveKioskCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label3Control As System.Windows.Forms.Label
    Friend WithEvents Label20Control As System.Windows.Forms.Label
    Friend WithEvents TopicEnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label22Control As System.Windows.Forms.Label
    Friend WithEvents TopicArTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MuseumIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label19Control As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label21Control As System.Windows.Forms.Label
    Friend WithEvents DescriptionEnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label23Control As System.Windows.Forms.Label
    Friend WithEvents DescriptionArTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SelectableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PreparationTimeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label27Control As System.Windows.Forms.Label
    Friend WithEvents VirtualKeyboardButton As System.Windows.Forms.Button
    Friend WithEvents DiscountPerUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label34Control As System.Windows.Forms.Label
    Friend WithEvents Label35Control As System.Windows.Forms.Label
    Friend WithEvents Label1Control As System.Windows.Forms.Label
    Friend WithEvents PriceForeignTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4Control As System.Windows.Forms.Label
    Friend WithEvents Label5Control As System.Windows.Forms.Label
    Friend WithEvents Label6Control As System.Windows.Forms.Label
    Friend WithEvents DiscountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7Control As System.Windows.Forms.Label
    Friend WithEvents Label12Control As System.Windows.Forms.Label
    Friend WithEvents DiscountForeignTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label13Control As System.Windows.Forms.Label
End Class
