<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetPayBill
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
        Me.components = New System.ComponentModel.Container
        Me.SaveButton = New System.Windows.Forms.Button
        Me.DiscountLabel = New System.Windows.Forms.Label
        Me.DiscountTextBox = New System.Windows.Forms.TextBox
        Me.TotalPriceLabel = New System.Windows.Forms.Label
        Me.TotalPriceTextBox = New System.Windows.Forms.TextBox
        Me.DiscountPercentLabel = New System.Windows.Forms.Label
        Me.DiscountPercentUpDown = New System.Windows.Forms.NumericUpDown
        Me.PayPriceLabel = New System.Windows.Forms.Label
        Me.PayPriceTextBox = New System.Windows.Forms.TextBox
        Me.FocusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PayCardButton = New System.Windows.Forms.Button
        Me.PayTypeComboBox = New System.Windows.Forms.ComboBox
        Me.PersonCountUpDown = New System.Windows.Forms.NumericUpDown
        Me.PersonCountLabel = New System.Windows.Forms.Label
        Me.ValidityDaysUpDown = New System.Windows.Forms.NumericUpDown
        Me.ValidityDaysLabel = New System.Windows.Forms.Label
        CType(Me.DiscountPercentUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PersonCountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidityDaysUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SaveButton.Location = New System.Drawing.Point(154, 252)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.SaveButton.Name = "SaveButt"
        Me.SaveButton.Size = New System.Drawing.Size(65, 35)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Text = "نقدی"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'DiscountLabel
        '
        Me.DiscountLabel.AutoSize = True
        Me.DiscountLabel.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DiscountLabel.Location = New System.Drawing.Point(33, 96)
        Me.DiscountLabel.Name = "Label2"
        Me.DiscountLabel.Size = New System.Drawing.Size(120, 28)
        Me.DiscountLabel.TabIndex = 8
        Me.DiscountLabel.Text = "مبلغ تخفیف(ریال):"
        Me.DiscountLabel.Visible = False
        '
        'DiscountTextBox
        '
        Me.DiscountTextBox.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DiscountTextBox.Location = New System.Drawing.Point(154, 93)
        Me.DiscountTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DiscountTextBox.MaxLength = 10
        Me.DiscountTextBox.Name = "DiscountTxt"
        Me.DiscountTextBox.ReadOnly = True
        Me.DiscountTextBox.Size = New System.Drawing.Size(137, 36)
        Me.DiscountTextBox.TabIndex = 2
        Me.DiscountTextBox.Text = "0"
        Me.DiscountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DiscountTextBox.Visible = False
        '
        'TotalPriceLabel
        '
        Me.TotalPriceLabel.AutoSize = True
        Me.TotalPriceLabel.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TotalPriceLabel.Location = New System.Drawing.Point(55, 16)
        Me.TotalPriceLabel.Name = "Label1"
        Me.TotalPriceLabel.Size = New System.Drawing.Size(98, 28)
        Me.TotalPriceLabel.TabIndex = 10
        Me.TotalPriceLabel.Text = "مبلغ کل(ریال):"
        '
        'TotalPriceTextBox
        '
        Me.TotalPriceTextBox.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TotalPriceTextBox.Location = New System.Drawing.Point(154, 13)
        Me.TotalPriceTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TotalPriceTextBox.MaxLength = 10
        Me.TotalPriceTextBox.Name = "TPriceTxt"
        Me.TotalPriceTextBox.ReadOnly = True
        Me.TotalPriceTextBox.Size = New System.Drawing.Size(137, 36)
        Me.TotalPriceTextBox.TabIndex = 10
        Me.TotalPriceTextBox.TabStop = False
        Me.TotalPriceTextBox.Text = "0"
        Me.TotalPriceTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DiscountPercentLabel
        '
        Me.DiscountPercentLabel.AutoSize = True
        Me.DiscountPercentLabel.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DiscountPercentLabel.Location = New System.Drawing.Point(60, 134)
        Me.DiscountPercentLabel.Name = "Label3"
        Me.DiscountPercentLabel.Size = New System.Drawing.Size(93, 28)
        Me.DiscountPercentLabel.TabIndex = 11
        Me.DiscountPercentLabel.Text = "درصد تخفیف:"
        Me.DiscountPercentLabel.Visible = False
        '
        'DiscountPercentUpDown
        '
        Me.DiscountPercentUpDown.Enabled = False
        Me.DiscountPercentUpDown.Font = New System.Drawing.Font("B Titr", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DiscountPercentUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.DiscountPercentUpDown.Location = New System.Drawing.Point(154, 130)
        Me.DiscountPercentUpDown.Name = "DiscountPer"
        Me.DiscountPercentUpDown.ReadOnly = True
        Me.DiscountPercentUpDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiscountPercentUpDown.Size = New System.Drawing.Size(137, 41)
        Me.DiscountPercentUpDown.TabIndex = 3
        Me.DiscountPercentUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DiscountPercentUpDown.Visible = False
        '
        'PayPriceLabel
        '
        Me.PayPriceLabel.AutoSize = True
        Me.PayPriceLabel.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PayPriceLabel.Location = New System.Drawing.Point(0, 175)
        Me.PayPriceLabel.Name = "Label6"
        Me.PayPriceLabel.Size = New System.Drawing.Size(153, 28)
        Me.PayPriceLabel.TabIndex = 357
        Me.PayPriceLabel.Text = "مبلغ قابل پرداخت(ریال):"
        Me.PayPriceLabel.Visible = False
        '
        'PayPriceTextBox
        '
        Me.PayPriceTextBox.Enabled = False
        Me.PayPriceTextBox.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PayPriceTextBox.Location = New System.Drawing.Point(154, 172)
        Me.PayPriceTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PayPriceTextBox.MaxLength = 10
        Me.PayPriceTextBox.Name = "PayPriceTxt"
        Me.PayPriceTextBox.ReadOnly = True
        Me.PayPriceTextBox.Size = New System.Drawing.Size(137, 36)
        Me.PayPriceTextBox.TabIndex = 356
        Me.PayPriceTextBox.TabStop = False
        Me.PayPriceTextBox.Text = "0"
        Me.PayPriceTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PayPriceTextBox.Visible = False
        '
        'FocusTimer
        '
        Me.FocusTimer.Enabled = True
        Me.FocusTimer.Interval = 200
        '
        'PayCardButton
        '
        Me.PayCardButton.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PayCardButton.Location = New System.Drawing.Point(231, 252)
        Me.PayCardButton.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.PayCardButton.Name = "PayCard"
        Me.PayCardButton.Size = New System.Drawing.Size(65, 35)
        Me.PayCardButton.TabIndex = 359
        Me.PayCardButton.Text = "کارت"
        Me.PayCardButton.UseVisualStyleBackColor = True
        '
        'PayTypeComboBox
        '
        Me.PayTypeComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.PayTypeComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.PayTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.PayTypeComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PayTypeComboBox.FormattingEnabled = True
        Me.PayTypeComboBox.Location = New System.Drawing.Point(-2, 252)
        Me.PayTypeComboBox.Name = "CBPayType"
        Me.PayTypeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PayTypeComboBox.Size = New System.Drawing.Size(210, 36)
        Me.PayTypeComboBox.TabIndex = 364
        Me.PayTypeComboBox.Visible = False
        '
        'PersonCountUpDown
        '
        Me.PersonCountUpDown.Enabled = False
        Me.PersonCountUpDown.Font = New System.Drawing.Font("B Titr", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PersonCountUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.PersonCountUpDown.Location = New System.Drawing.Point(154, 51)
        Me.PersonCountUpDown.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.PersonCountUpDown.Name = "NUDNumber"
        Me.PersonCountUpDown.ReadOnly = True
        Me.PersonCountUpDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PersonCountUpDown.Size = New System.Drawing.Size(137, 41)
        Me.PersonCountUpDown.TabIndex = 365
        Me.PersonCountUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PersonCountLabel
        '
        Me.PersonCountLabel.AutoSize = True
        Me.PersonCountLabel.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PersonCountLabel.Location = New System.Drawing.Point(71, 55)
        Me.PersonCountLabel.Name = "Label4"
        Me.PersonCountLabel.Size = New System.Drawing.Size(82, 28)
        Me.PersonCountLabel.TabIndex = 366
        Me.PersonCountLabel.Text = "تعداد نفرات:"
        '
        'ValidityDaysUpDown
        '
        Me.ValidityDaysUpDown.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ValidityDaysUpDown.Location = New System.Drawing.Point(154, 210)
        Me.ValidityDaysUpDown.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.ValidityDaysUpDown.Name = "NUDValidityTime"
        Me.ValidityDaysUpDown.ReadOnly = True
        Me.ValidityDaysUpDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidityDaysUpDown.Size = New System.Drawing.Size(137, 36)
        Me.ValidityDaysUpDown.TabIndex = 367
        Me.ValidityDaysUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ValidityDaysLabel
        '
        Me.ValidityDaysLabel.AutoSize = True
        Me.ValidityDaysLabel.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ValidityDaysLabel.Location = New System.Drawing.Point(39, 214)
        Me.ValidityDaysLabel.Name = "Label5"
        Me.ValidityDaysLabel.Size = New System.Drawing.Size(114, 28)
        Me.ValidityDaysLabel.TabIndex = 368
        Me.ValidityDaysLabel.Text = "بازه استفاده (روز):"
        '
        'SetPayBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 28.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 292)
        Me.Controls.Add(Me.ValidityDaysUpDown)
        Me.Controls.Add(Me.ValidityDaysLabel)
        Me.Controls.Add(Me.PersonCountUpDown)
        Me.Controls.Add(Me.PayCardButton)
        Me.Controls.Add(Me.PayPriceTextBox)
        Me.Controls.Add(Me.DiscountPercentUpDown)
        Me.Controls.Add(Me.TotalPriceTextBox)
        Me.Controls.Add(Me.DiscountTextBox)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.PayTypeComboBox)
        Me.Controls.Add(Me.PersonCountLabel)
        Me.Controls.Add(Me.PayPriceLabel)
        Me.Controls.Add(Me.DiscountPercentLabel)
        Me.Controls.Add(Me.TotalPriceLabel)
        Me.Controls.Add(Me.DiscountLabel)
        Me.Font = New System.Drawing.Font("B Nazanin", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetPayBill"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ثبت"
        CType(Me.DiscountPercentUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PersonCountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidityDaysUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents DiscountLabel As System.Windows.Forms.Label
    Friend WithEvents DiscountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TotalPriceLabel As System.Windows.Forms.Label
    Friend WithEvents TotalPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DiscountPercentLabel As System.Windows.Forms.Label
    Friend WithEvents DiscountPercentUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PayPriceLabel As System.Windows.Forms.Label
    Friend WithEvents PayPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FocusTimer As System.Windows.Forms.Timer
    Friend WithEvents PayCardButton As System.Windows.Forms.Button
    Friend WithEvents PayTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PersonCountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PersonCountLabel As System.Windows.Forms.Label
    Friend WithEvents ValidityDaysUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ValidityDaysLabel As System.Windows.Forms.Label
End Class
