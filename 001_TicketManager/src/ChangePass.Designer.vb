<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangePass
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangePass))
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.RepeatPasswordLabel = New System.Windows.Forms.Label()
        Me.RepeatPasswordBox = New System.Windows.Forms.TextBox()
        Me.OldPasswordBox = New System.Windows.Forms.TextBox()
        Me.OldPasswordLabel = New System.Windows.Forms.Label()
        Me.NewPasswordBox = New System.Windows.Forms.TextBox()
        Me.NewPasswordLabel = New System.Windows.Forms.Label()
        Me.RollComboBox = New System.Windows.Forms.ComboBox()
        Me.RollLabel = New System.Windows.Forms.Label()
        Me.VirtualKeyboardButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SaveButton.Location = New System.Drawing.Point(146, 152)
        Me.SaveButton.Name = "Save"
        Me.SaveButton.Size = New System.Drawing.Size(92, 30)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.Text = "ذخیره"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'RepeatPasswordLabel
        '
        Me.RepeatPasswordLabel.AutoSize = True
        Me.RepeatPasswordLabel.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RepeatPasswordLabel.Location = New System.Drawing.Point(25, 120)
        Me.RepeatPasswordLabel.Name = "Label1"
        Me.RepeatPasswordLabel.Size = New System.Drawing.Size(112, 22)
        Me.RepeatPasswordLabel.TabIndex = 4
        Me.RepeatPasswordLabel.Text = "تکرار کلمه عبور جدید :"
        '
        'RepeatPasswordBox
        '
        Me.RepeatPasswordBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RepeatPasswordBox.Location = New System.Drawing.Point(146, 120)
        Me.RepeatPasswordBox.MaxLength = 20
        Me.RepeatPasswordBox.Name = "reNewPassTxt"
        Me.RepeatPasswordBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.RepeatPasswordBox.Size = New System.Drawing.Size(114, 26)
        Me.RepeatPasswordBox.TabIndex = 5
        Me.RepeatPasswordBox.UseSystemPasswordChar = True
        '
        'OldPasswordBox
        '
        Me.OldPasswordBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.OldPasswordBox.Location = New System.Drawing.Point(146, 56)
        Me.OldPasswordBox.MaxLength = 20
        Me.OldPasswordBox.Name = "OldPassTxt"
        Me.OldPasswordBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.OldPasswordBox.Size = New System.Drawing.Size(114, 26)
        Me.OldPasswordBox.TabIndex = 3
        Me.OldPasswordBox.UseSystemPasswordChar = True
        '
        'OldPasswordLabel
        '
        Me.OldPasswordLabel.AutoSize = True
        Me.OldPasswordLabel.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.OldPasswordLabel.Location = New System.Drawing.Point(56, 56)
        Me.OldPasswordLabel.Name = "Label3"
        Me.OldPasswordLabel.Size = New System.Drawing.Size(81, 22)
        Me.OldPasswordLabel.TabIndex = 9
        Me.OldPasswordLabel.Text = "کلمه عبور قدیم:"
        '
        'NewPasswordBox
        '
        Me.NewPasswordBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NewPasswordBox.Location = New System.Drawing.Point(146, 88)
        Me.NewPasswordBox.MaxLength = 20
        Me.NewPasswordBox.Name = "NewPassTxt"
        Me.NewPasswordBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewPasswordBox.Size = New System.Drawing.Size(114, 26)
        Me.NewPasswordBox.TabIndex = 4
        Me.NewPasswordBox.UseSystemPasswordChar = True
        '
        'NewPasswordLabel
        '
        Me.NewPasswordLabel.AutoSize = True
        Me.NewPasswordLabel.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NewPasswordLabel.Location = New System.Drawing.Point(54, 88)
        Me.NewPasswordLabel.Name = "Label4"
        Me.NewPasswordLabel.Size = New System.Drawing.Size(83, 22)
        Me.NewPasswordLabel.TabIndex = 11
        Me.NewPasswordLabel.Text = "کلمه عبور جدید:"
        '
        'RollComboBox
        '
        Me.RollComboBox.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RollComboBox.FormattingEnabled = True
        Me.RollComboBox.Location = New System.Drawing.Point(146, 18)
        Me.RollComboBox.Name = "CBRoll"
        Me.RollComboBox.Size = New System.Drawing.Size(114, 32)
        Me.RollComboBox.TabIndex = 12
        '
        'RollLabel
        '
        Me.RollLabel.AutoSize = True
        Me.RollLabel.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RollLabel.Location = New System.Drawing.Point(93, 21)
        Me.RollLabel.Name = "Label2"
        Me.RollLabel.Size = New System.Drawing.Size(44, 24)
        Me.RollLabel.TabIndex = 13
        Me.RollLabel.Text = "سمت:"
        '
        'VirtualKeyboardButton
        '
        Me.VirtualKeyboardButton.AutoSize = True
        Me.VirtualKeyboardButton.BackgroundImage = CType(resources.GetObject("VirtualKeyboardButt.BackgroundImage"), System.Drawing.Image)
        Me.VirtualKeyboardButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.VirtualKeyboardButton.Font = New System.Drawing.Font("B Nazanin", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VirtualKeyboardButton.Location = New System.Drawing.Point(167, 188)
        Me.VirtualKeyboardButton.Name = "VirtualKeyboardButt"
        Me.VirtualKeyboardButton.Size = New System.Drawing.Size(46, 43)
        Me.VirtualKeyboardButton.TabIndex = 439
        Me.VirtualKeyboardButton.UseVisualStyleBackColor = True
        '
        'ChangePass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(272, 233)
        Me.Controls.Add(Me.VirtualKeyboardButton)
        Me.Controls.Add(Me.RollLabel)
        Me.Controls.Add(Me.RollComboBox)
        Me.Controls.Add(Me.NewPasswordBox)
        Me.Controls.Add(Me.NewPasswordLabel)
        Me.Controls.Add(Me.OldPasswordBox)
        Me.Controls.Add(Me.OldPasswordLabel)
        Me.Controls.Add(Me.RepeatPasswordBox)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.RepeatPasswordLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangePass"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ویرایش"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents RepeatPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents RepeatPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents OldPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents OldPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents NewPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents NewPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents RollComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RollLabel As System.Windows.Forms.Label
    Friend WithEvents VirtualKeyboardButton As System.Windows.Forms.Button
End Class
