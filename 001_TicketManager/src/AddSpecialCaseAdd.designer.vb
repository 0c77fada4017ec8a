<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSpecialCaseAdd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddSpecialCaseAdd))
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.FullNameLabel = New System.Windows.Forms.Label()
        Me.FullNameTextBox = New System.Windows.Forms.TextBox()
        Me.MobileNumberTextBox = New System.Windows.Forms.TextBox()
        Me.MobileNumberLabel = New System.Windows.Forms.Label()
        Me.FullNameRequiredLabel = New System.Windows.Forms.Label()
        Me.FatherNameLabel = New System.Windows.Forms.Label()
        Me.FatherNameTextBox = New System.Windows.Forms.TextBox()
        Me.VirtualKeyboardButton = New System.Windows.Forms.Button()
        Me.NationalCodeTextBox = New System.Windows.Forms.TextBox()
        Me.NationalCodeLabel = New System.Windows.Forms.Label()
        Me.VisitorIdTextBox = New System.Windows.Forms.TextBox()
        Me.VisitorIdLabel = New System.Windows.Forms.Label()
        Me.PhoneNumberTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneNumberLabel = New System.Windows.Forms.Label()
        Me.CardNumberTextBox = New System.Windows.Forms.TextBox()
        Me.CardNumberLabel = New System.Windows.Forms.Label()
        Me.FatherNameRequiredLabel = New System.Windows.Forms.Label()
        Me.VisitorIdRequiredLabel = New System.Windows.Forms.Label()
        Me.NationalCodeRequiredLabel = New System.Windows.Forms.Label()
        Me.MobileNumberRequiredLabel = New System.Windows.Forms.Label()
        Me.CardNumberRequiredLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SaveButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SaveButton.Location = New System.Drawing.Point(29, 285)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SaveButton.Name = "SaveButt"
        Me.SaveButton.Size = New System.Drawing.Size(249, 43)
        Me.SaveButton.TabIndex = 38
        Me.SaveButton.Text = "ذخیره"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'FullNameLabel
        '
        Me.FullNameLabel.AutoSize = True
        Me.FullNameLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FullNameLabel.Location = New System.Drawing.Point(1, 4)
        Me.FullNameLabel.Name = "Label2"
        Me.FullNameLabel.Size = New System.Drawing.Size(118, 24)
        Me.FullNameLabel.TabIndex = 6
        Me.FullNameLabel.Text = "نام کامل بازدیدکننده:"
        '
        'FullNameTextBox
        '
        Me.FullNameTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FullNameTextBox.Location = New System.Drawing.Point(124, 1)
        Me.FullNameTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FullNameTextBox.MaxLength = 20
        Me.FullNameTextBox.Name = "VisitorFullNameTxt"
        Me.FullNameTextBox.Size = New System.Drawing.Size(154, 31)
        Me.FullNameTextBox.TabIndex = 1
        '
        'MobileNumberTextBox
        '
        Me.MobileNumberTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.MobileNumberTextBox.Location = New System.Drawing.Point(124, 197)
        Me.MobileNumberTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MobileNumberTextBox.MaxLength = 11
        Me.MobileNumberTextBox.Name = "MobileNumberTxt"
        Me.MobileNumberTextBox.Size = New System.Drawing.Size(107, 31)
        Me.MobileNumberTextBox.TabIndex = 6
        '
        'MobileNumberLabel
        '
        Me.MobileNumberLabel.AutoSize = True
        Me.MobileNumberLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.MobileNumberLabel.Location = New System.Drawing.Point(47, 201)
        Me.MobileNumberLabel.Name = "Label8"
        Me.MobileNumberLabel.Size = New System.Drawing.Size(72, 24)
        Me.MobileNumberLabel.TabIndex = 427
        Me.MobileNumberLabel.Text = "شماره همراه:"
        '
        'FullNameRequiredLabel
        '
        Me.FullNameRequiredLabel.AutoSize = True
        Me.FullNameRequiredLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FullNameRequiredLabel.ForeColor = System.Drawing.Color.Red
        Me.FullNameRequiredLabel.Location = New System.Drawing.Point(279, 3)
        Me.FullNameRequiredLabel.Name = "Label11"
        Me.FullNameRequiredLabel.Size = New System.Drawing.Size(26, 29)
        Me.FullNameRequiredLabel.TabIndex = 429
        Me.FullNameRequiredLabel.Text = "*"
        '
        'FatherNameLabel
        '
        Me.FatherNameLabel.AutoSize = True
        Me.FatherNameLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FatherNameLabel.Location = New System.Drawing.Point(72, 44)
        Me.FatherNameLabel.Name = "Label20"
        Me.FatherNameLabel.Size = New System.Drawing.Size(47, 24)
        Me.FatherNameLabel.TabIndex = 448
        Me.FatherNameLabel.Text = "نام پدر:"
        '
        'FatherNameTextBox
        '
        Me.FatherNameTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FatherNameTextBox.Location = New System.Drawing.Point(124, 40)
        Me.FatherNameTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FatherNameTextBox.MaxLength = 20
        Me.FatherNameTextBox.Name = "VisitorFatherNameTxt"
        Me.FatherNameTextBox.Size = New System.Drawing.Size(154, 31)
        Me.FatherNameTextBox.TabIndex = 2
        '
        'VirtualKeyboardButton
        '
        Me.VirtualKeyboardButton.AutoSize = True
        Me.VirtualKeyboardButton.BackgroundImage = CType(resources.GetObject("VirtualKeyboardButt.BackgroundImage"), System.Drawing.Image)
        Me.VirtualKeyboardButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.VirtualKeyboardButton.Font = New System.Drawing.Font("B Nazanin", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VirtualKeyboardButton.Location = New System.Drawing.Point(284, 285)
        Me.VirtualKeyboardButton.Name = "VirtualKeyboardButt"
        Me.VirtualKeyboardButton.Size = New System.Drawing.Size(46, 43)
        Me.VirtualKeyboardButton.TabIndex = 476
        Me.VirtualKeyboardButton.UseVisualStyleBackColor = True
        '
        'NationalCodeTextBox
        '
        Me.NationalCodeTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.NationalCodeTextBox.Location = New System.Drawing.Point(124, 158)
        Me.NationalCodeTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NationalCodeTextBox.MaxLength = 10
        Me.NationalCodeTextBox.Name = "MelliCodeTxt"
        Me.NationalCodeTextBox.Size = New System.Drawing.Size(107, 31)
        Me.NationalCodeTextBox.TabIndex = 5
        '
        'NationalCodeLabel
        '
        Me.NationalCodeLabel.AutoSize = True
        Me.NationalCodeLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.NationalCodeLabel.Location = New System.Drawing.Point(73, 162)
        Me.NationalCodeLabel.Name = "Label4"
        Me.NationalCodeLabel.Size = New System.Drawing.Size(46, 24)
        Me.NationalCodeLabel.TabIndex = 497
        Me.NationalCodeLabel.Text = "کدملی:"
        '
        'VisitorIdTextBox
        '
        Me.VisitorIdTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.VisitorIdTextBox.Location = New System.Drawing.Point(124, 119)
        Me.VisitorIdTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.VisitorIdTextBox.MaxLength = 10
        Me.VisitorIdTextBox.Name = "VisitorIDTxt"
        Me.VisitorIdTextBox.Size = New System.Drawing.Size(107, 31)
        Me.VisitorIdTextBox.TabIndex = 4
        '
        'VisitorIdLabel
        '
        Me.VisitorIdLabel.AutoSize = True
        Me.VisitorIdLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.VisitorIdLabel.Location = New System.Drawing.Point(27, 122)
        Me.VisitorIdLabel.Name = "Label6"
        Me.VisitorIdLabel.Size = New System.Drawing.Size(92, 24)
        Me.VisitorIdLabel.TabIndex = 501
        Me.VisitorIdLabel.Text = "شماره شناسنامه:"
        '
        'PhoneNumberTextBox
        '
        Me.PhoneNumberTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PhoneNumberTextBox.Location = New System.Drawing.Point(124, 236)
        Me.PhoneNumberTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PhoneNumberTextBox.MaxLength = 11
        Me.PhoneNumberTextBox.Name = "PhoneNumberTxt"
        Me.PhoneNumberTextBox.Size = New System.Drawing.Size(107, 31)
        Me.PhoneNumberTextBox.TabIndex = 7
        '
        'PhoneNumberLabel
        '
        Me.PhoneNumberLabel.AutoSize = True
        Me.PhoneNumberLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.PhoneNumberLabel.Location = New System.Drawing.Point(25, 240)
        Me.PhoneNumberLabel.Name = "Label7"
        Me.PhoneNumberLabel.Size = New System.Drawing.Size(94, 24)
        Me.PhoneNumberLabel.TabIndex = 503
        Me.PhoneNumberLabel.Text = "شماره تلفن ثابت:"
        '
        'CardNumberTextBox
        '
        Me.CardNumberTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CardNumberTextBox.Location = New System.Drawing.Point(124, 78)
        Me.CardNumberTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CardNumberTextBox.MaxLength = 16
        Me.CardNumberTextBox.Name = "CardNumberTxt"
        Me.CardNumberTextBox.Size = New System.Drawing.Size(154, 31)
        Me.CardNumberTextBox.TabIndex = 3
        '
        'CardNumberLabel
        '
        Me.CardNumberLabel.AutoSize = True
        Me.CardNumberLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.CardNumberLabel.Location = New System.Drawing.Point(47, 82)
        Me.CardNumberLabel.Name = "Label1"
        Me.CardNumberLabel.Size = New System.Drawing.Size(72, 24)
        Me.CardNumberLabel.TabIndex = 505
        Me.CardNumberLabel.Text = "شماره کارت:"
        '
        'FatherNameRequiredLabel
        '
        Me.FatherNameRequiredLabel.AutoSize = True
        Me.FatherNameRequiredLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FatherNameRequiredLabel.ForeColor = System.Drawing.Color.Red
        Me.FatherNameRequiredLabel.Location = New System.Drawing.Point(279, 39)
        Me.FatherNameRequiredLabel.Name = "Label3"
        Me.FatherNameRequiredLabel.Size = New System.Drawing.Size(26, 29)
        Me.FatherNameRequiredLabel.TabIndex = 506
        Me.FatherNameRequiredLabel.Text = "*"
        '
        'VisitorIdRequiredLabel
        '
        Me.VisitorIdRequiredLabel.AutoSize = True
        Me.VisitorIdRequiredLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VisitorIdRequiredLabel.ForeColor = System.Drawing.Color.Red
        Me.VisitorIdRequiredLabel.Location = New System.Drawing.Point(237, 122)
        Me.VisitorIdRequiredLabel.Name = "Label5"
        Me.VisitorIdRequiredLabel.Size = New System.Drawing.Size(26, 29)
        Me.VisitorIdRequiredLabel.TabIndex = 507
        Me.VisitorIdRequiredLabel.Text = "*"
        '
        'NationalCodeRequiredLabel
        '
        Me.NationalCodeRequiredLabel.AutoSize = True
        Me.NationalCodeRequiredLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NationalCodeRequiredLabel.ForeColor = System.Drawing.Color.Red
        Me.NationalCodeRequiredLabel.Location = New System.Drawing.Point(237, 158)
        Me.NationalCodeRequiredLabel.Name = "Label9"
        Me.NationalCodeRequiredLabel.Size = New System.Drawing.Size(26, 29)
        Me.NationalCodeRequiredLabel.TabIndex = 508
        Me.NationalCodeRequiredLabel.Text = "*"
        '
        'MobileNumberRequiredLabel
        '
        Me.MobileNumberRequiredLabel.AutoSize = True
        Me.MobileNumberRequiredLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MobileNumberRequiredLabel.ForeColor = System.Drawing.Color.Red
        Me.MobileNumberRequiredLabel.Location = New System.Drawing.Point(235, 197)
        Me.MobileNumberRequiredLabel.Name = "Label10"
        Me.MobileNumberRequiredLabel.Size = New System.Drawing.Size(26, 29)
        Me.MobileNumberRequiredLabel.TabIndex = 509
        Me.MobileNumberRequiredLabel.Text = "*"
        '
        'CardNumberRequiredLabel
        '
        Me.CardNumberRequiredLabel.AutoSize = True
        Me.CardNumberRequiredLabel.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CardNumberRequiredLabel.ForeColor = System.Drawing.Color.Red
        Me.CardNumberRequiredLabel.Location = New System.Drawing.Point(279, 80)
        Me.CardNumberRequiredLabel.Name = "Label12"
        Me.CardNumberRequiredLabel.Size = New System.Drawing.Size(26, 29)
        Me.CardNumberRequiredLabel.TabIndex = 510
        Me.CardNumberRequiredLabel.Text = "*"
        '
        'AddSpecialCaseAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(347, 341)
        Me.Controls.Add(Me.CardNumberRequiredLabel)
        Me.Controls.Add(Me.MobileNumberRequiredLabel)
        Me.Controls.Add(Me.NationalCodeRequiredLabel)
        Me.Controls.Add(Me.VisitorIdRequiredLabel)
        Me.Controls.Add(Me.FatherNameRequiredLabel)
        Me.Controls.Add(Me.CardNumberTextBox)
        Me.Controls.Add(Me.CardNumberLabel)
        Me.Controls.Add(Me.PhoneNumberTextBox)
        Me.Controls.Add(Me.PhoneNumberLabel)
        Me.Controls.Add(Me.VisitorIdTextBox)
        Me.Controls.Add(Me.VisitorIdLabel)
        Me.Controls.Add(Me.NationalCodeTextBox)
        Me.Controls.Add(Me.NationalCodeLabel)
        Me.Controls.Add(Me.VirtualKeyboardButton)
        Me.Controls.Add(Me.FatherNameLabel)
        Me.Controls.Add(Me.FatherNameTextBox)
        Me.Controls.Add(Me.FullNameRequiredLabel)
        Me.Controls.Add(Me.MobileNumberTextBox)
        Me.Controls.Add(Me.MobileNumberLabel)
        Me.Controls.Add(Me.FullNameLabel)
        Me.Controls.Add(Me.FullNameTextBox)
        Me.Controls.Add(Me.SaveButton)
        Me.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddSpecialCaseAdd"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "افزودن موزه جدید"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents FullNameLabel As System.Windows.Forms.Label
    Friend WithEvents FullNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileNumberLabel As System.Windows.Forms.Label
    Friend WithEvents FullNameRequiredLabel As System.Windows.Forms.Label
    Friend WithEvents FatherNameLabel As System.Windows.Forms.Label
    Friend WithEvents FatherNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VirtualKeyboardButton As System.Windows.Forms.Button
    Friend WithEvents NationalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NationalCodeLabel As System.Windows.Forms.Label
    Friend WithEvents VisitorIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VisitorIdLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneNumberLabel As System.Windows.Forms.Label
    Friend WithEvents CardNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberLabel As System.Windows.Forms.Label
    Friend WithEvents FatherNameRequiredLabel As System.Windows.Forms.Label
    Friend WithEvents VisitorIdRequiredLabel As System.Windows.Forms.Label
    Friend WithEvents NationalCodeRequiredLabel As System.Windows.Forms.Label
    Friend WithEvents MobileNumberRequiredLabel As System.Windows.Forms.Label
    Friend WithEvents CardNumberRequiredLabel As System.Windows.Forms.Label

End Class
