<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.LoginButton = New System.Windows.Forms.Button
        Me.PasswordLabel = New System.Windows.Forms.Label
        Me.PasswordTextBox = New System.Windows.Forms.TextBox
        Me.VirtualKeyboardButton = New System.Windows.Forms.Button
        Me.RollComboBox = New System.Windows.Forms.ComboBox
        Me.PositionLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.CloseButton = New System.Windows.Forms.Button
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoginButton
        '
        Me.LoginButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LoginButton.BackColor = System.Drawing.Color.Transparent
        Me.LoginButton.BackgroundImage = Global.App.ImageResources.entry_but
        Me.LoginButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.LoginButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.LoginButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.LoginButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LoginButton.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LoginButton.ForeColor = System.Drawing.Color.Transparent
        Me.LoginButton.Location = New System.Drawing.Point(59, 120)
        Me.LoginButton.Name = "LoginButt"
        Me.LoginButton.Size = New System.Drawing.Size(105, 39)
        Me.LoginButton.TabIndex = 3
        Me.LoginButton.UseVisualStyleBackColor = False
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.Font = New System.Drawing.Font("B Mitra", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PasswordLabel.Location = New System.Drawing.Point(201, 81)
        Me.PasswordLabel.Name = "Label1"
        Me.PasswordLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PasswordLabel.Size = New System.Drawing.Size(66, 27)
        Me.PasswordLabel.TabIndex = 4
        Me.PasswordLabel.Text = "کلمه عبور:"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PasswordTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PasswordTextBox.Location = New System.Drawing.Point(59, 82)
        Me.PasswordTextBox.MaxLength = 20
        Me.PasswordTextBox.Name = "PassWordTxt"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(134, 29)
        Me.PasswordTextBox.TabIndex = 2
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'VirtualKeyboardButton
        '
        Me.VirtualKeyboardButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.VirtualKeyboardButton.BackColor = System.Drawing.Color.Transparent
        Me.VirtualKeyboardButton.BackgroundImage = Global.App.ImageResources.keyboard_but
        Me.VirtualKeyboardButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.VirtualKeyboardButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.VirtualKeyboardButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.VirtualKeyboardButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VirtualKeyboardButton.Font = New System.Drawing.Font("B Mitra", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VirtualKeyboardButton.ForeColor = System.Drawing.Color.Transparent
        Me.VirtualKeyboardButton.Location = New System.Drawing.Point(186, 123)
        Me.VirtualKeyboardButton.Name = "VirtualKeyboardButt"
        Me.VirtualKeyboardButton.Size = New System.Drawing.Size(57, 35)
        Me.VirtualKeyboardButton.TabIndex = 7
        Me.VirtualKeyboardButton.UseVisualStyleBackColor = False
        '
        'RollComboBox
        '
        Me.RollComboBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RollComboBox.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RollComboBox.FormattingEnabled = True
        Me.RollComboBox.Location = New System.Drawing.Point(59, 44)
        Me.RollComboBox.Name = "CBRoll"
        Me.RollComboBox.Size = New System.Drawing.Size(134, 32)
        Me.RollComboBox.TabIndex = 8
        '
        'PositionLabel
        '
        Me.PositionLabel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PositionLabel.AutoSize = True
        Me.PositionLabel.BackColor = System.Drawing.Color.Transparent
        Me.PositionLabel.Font = New System.Drawing.Font("B Mitra", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PositionLabel.Location = New System.Drawing.Point(201, 44)
        Me.PositionLabel.Name = "Label2"
        Me.PositionLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PositionLabel.Size = New System.Drawing.Size(44, 27)
        Me.PositionLabel.TabIndex = 9
        Me.PositionLabel.Text = "سمت:"
        '
        'VersionLabel
        '
        Me.VersionLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.VersionLabel.Location = New System.Drawing.Point(87, 162)
        Me.VersionLabel.Name = "Label3"
        Me.VersionLabel.Size = New System.Drawing.Size(49, 20)
        Me.VersionLabel.TabIndex = 10
        Me.VersionLabel.Tag = "940529"
        Me.VersionLabel.Text = "H.V.1"
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.Font = New System.Drawing.Font("B Mitra", 14.25!)
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Location = New System.Drawing.Point(47, 14)
        Me.ErrorLabel.Name = "Label4"
        Me.ErrorLabel.Size = New System.Drawing.Size(226, 27)
        Me.ErrorLabel.TabIndex = 11
        Me.ErrorLabel.Tag = "940529"
        Me.ErrorLabel.Text = "کلمه عبور اشتباه است"
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ErrorLabel.Visible = False
        '
        'MainPanel
        '
        Me.MainPanel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MainPanel.BackColor = System.Drawing.Color.Transparent
        Me.MainPanel.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.MainPanel.Controls.Add(Me.VersionLabel)
        Me.MainPanel.Controls.Add(Me.RollComboBox)
        Me.MainPanel.Controls.Add(Me.ErrorLabel)
        Me.MainPanel.Controls.Add(Me.PasswordTextBox)
        Me.MainPanel.Controls.Add(Me.PasswordLabel)
        Me.MainPanel.Controls.Add(Me.VirtualKeyboardButton)
        Me.MainPanel.Controls.Add(Me.PositionLabel)
        Me.MainPanel.Controls.Add(Me.LoginButton)
        Me.MainPanel.Location = New System.Drawing.Point(-11, 25)
        Me.MainPanel.Name = "Panel1"
        Me.MainPanel.Size = New System.Drawing.Size(324, 202)
        Me.MainPanel.TabIndex = 13
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CloseButton.FlatAppearance.BorderSize = 0
        Me.CloseButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CloseButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("B Nazanin", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.White
        Me.CloseButton.Image = CType(resources.GetObject("CloseButt.Image"), System.Drawing.Image)
        Me.CloseButton.Location = New System.Drawing.Point(1, -1)
        Me.CloseButton.Name = "CloseButt"
        Me.CloseButton.Size = New System.Drawing.Size(31, 32)
        Me.CloseButton.TabIndex = 43
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.CloseButton.UseMnemonic = False
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(304, 228)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.MainPanel)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("B Mitra", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ورود"
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LoginButton As System.Windows.Forms.Button
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VirtualKeyboardButton As System.Windows.Forms.Button
    Friend WithEvents RollComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PositionLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
