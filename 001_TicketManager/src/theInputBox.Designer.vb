<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class theInputBox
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
        Me.OkButton = New System.Windows.Forms.Button
        Me.InputTextBox = New System.Windows.Forms.TextBox
        Me.LabelTextBox = New System.Windows.Forms.TextBox
        Me.YearComboBox = New System.Windows.Forms.ComboBox
        Me.DayComboBox = New System.Windows.Forms.ComboBox
        Me.MonthComboBox = New System.Windows.Forms.ComboBox
        Me.SlashLabel1 = New System.Windows.Forms.Label
        Me.SlashLabel2 = New System.Windows.Forms.Label
        Me.DatePanel = New System.Windows.Forms.Panel
        Me.BankNameLabel = New System.Windows.Forms.Label
        Me.BankIdComboBox = New System.Windows.Forms.ComboBox
        Me.DatePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.OkButton.Location = New System.Drawing.Point(195, 75)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 37)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "تأیید"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'InputTextBox
        '
        Me.InputTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.InputTextBox.Location = New System.Drawing.Point(12, 39)
        Me.InputTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.InputTextBox.MaxLength = 250
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.InputTextBox.Size = New System.Drawing.Size(441, 31)
        Me.InputTextBox.TabIndex = 1
        '
        'LabelTextBox
        '
        Me.LabelTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.LabelTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LabelTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.LabelTextBox.Location = New System.Drawing.Point(12, 6)
        Me.LabelTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelTextBox.MaxLength = 250
        Me.LabelTextBox.Name = "LabelTextBox"
        Me.LabelTextBox.Size = New System.Drawing.Size(441, 24)
        Me.LabelTextBox.TabIndex = 6
        Me.LabelTextBox.Text = "متن پیامک:"
        '
        'YearComboBox
        '
        Me.YearComboBox.Font = New System.Drawing.Font("B Yekan", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.YearComboBox.FormattingEnabled = True
        Me.YearComboBox.Items.AddRange(New Object() {"1392", "1393", "1394", "1395", "1396"})
        Me.YearComboBox.Location = New System.Drawing.Point(25, 3)
        Me.YearComboBox.Name = "YearComboBox"
        Me.YearComboBox.Size = New System.Drawing.Size(60, 28)
        Me.YearComboBox.TabIndex = 437
        '
        'DayComboBox
        '
        Me.DayComboBox.Font = New System.Drawing.Font("B Yekan", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DayComboBox.FormattingEnabled = True
        Me.DayComboBox.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.DayComboBox.Location = New System.Drawing.Point(143, 3)
        Me.DayComboBox.Name = "DayComboBox"
        Me.DayComboBox.Size = New System.Drawing.Size(39, 28)
        Me.DayComboBox.TabIndex = 434
        '
        'MonthComboBox
        '
        Me.MonthComboBox.Font = New System.Drawing.Font("B Yekan", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MonthComboBox.FormattingEnabled = True
        Me.MonthComboBox.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.MonthComboBox.Location = New System.Drawing.Point(95, 3)
        Me.MonthComboBox.Name = "MonthComboBox"
        Me.MonthComboBox.Size = New System.Drawing.Size(37, 28)
        Me.MonthComboBox.TabIndex = 436
        '
        'SlashLabel1
        '
        Me.SlashLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SlashLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SlashLabel1.ForeColor = System.Drawing.Color.Black
        Me.SlashLabel1.Location = New System.Drawing.Point(131, 8)
        Me.SlashLabel1.Name = "SlashLabel1"
        Me.SlashLabel1.Size = New System.Drawing.Size(14, 23)
        Me.SlashLabel1.TabIndex = 435
        Me.SlashLabel1.Text = "/"
        Me.SlashLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SlashLabel2
        '
        Me.SlashLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SlashLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SlashLabel2.ForeColor = System.Drawing.Color.Black
        Me.SlashLabel2.Location = New System.Drawing.Point(82, 8)
        Me.SlashLabel2.Name = "SlashLabel2"
        Me.SlashLabel2.Size = New System.Drawing.Size(14, 23)
        Me.SlashLabel2.TabIndex = 438
        Me.SlashLabel2.Text = "/"
        Me.SlashLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DatePanel
        '
        Me.DatePanel.Controls.Add(Me.DayComboBox)
        Me.DatePanel.Controls.Add(Me.YearComboBox)
        Me.DatePanel.Controls.Add(Me.MonthComboBox)
        Me.DatePanel.Controls.Add(Me.SlashLabel2)
        Me.DatePanel.Controls.Add(Me.SlashLabel1)
        Me.DatePanel.Location = New System.Drawing.Point(253, 6)
        Me.DatePanel.Name = "DatePanel"
        Me.DatePanel.Size = New System.Drawing.Size(200, 33)
        Me.DatePanel.TabIndex = 439
        Me.DatePanel.Visible = False
        '
        'BankNameLabel
        '
        Me.BankNameLabel.AutoSize = True
        Me.BankNameLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.BankNameLabel.Location = New System.Drawing.Point(268, 75)
        Me.BankNameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.BankNameLabel.Name = "BankNameLabel"
        Me.BankNameLabel.Size = New System.Drawing.Size(54, 24)
        Me.BankNameLabel.TabIndex = 440
        Me.BankNameLabel.Text = "نام بانک:"
        Me.BankNameLabel.Visible = False
        '
        'BankIdComboBox
        '
        Me.BankIdComboBox.FormattingEnabled = True
        Me.BankIdComboBox.Location = New System.Drawing.Point(320, 74)
        Me.BankIdComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.BankIdComboBox.Name = "BankIdComboBox"
        Me.BankIdComboBox.Size = New System.Drawing.Size(132, 25)
        Me.BankIdComboBox.TabIndex = 441
        Me.BankIdComboBox.Visible = False
        '
        'theInputBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 122)
        Me.Controls.Add(Me.BankIdComboBox)
        Me.Controls.Add(Me.DatePanel)
        Me.Controls.Add(Me.LabelTextBox)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.BankNameLabel)
        Me.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "theInputBox"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "متن پیامک"
        Me.DatePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button

    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LabelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents YearComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DayComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MonthComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SlashLabel1 As System.Windows.Forms.Label
    Friend WithEvents SlashLabel2 As System.Windows.Forms.Label
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents BankNameLabel As System.Windows.Forms.Label
    Friend WithEvents BankIdComboBox As System.Windows.Forms.ComboBox
End Class
