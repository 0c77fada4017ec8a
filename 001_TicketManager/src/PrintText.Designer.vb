<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintText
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
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TitleCenterNoteBox = New System.Windows.Forms.TextBox()
        Me.TitleCenterLabel = New System.Windows.Forms.Label()
        Me.TitleRightLabel = New System.Windows.Forms.Label()
        Me.TitleRightNoteBox = New System.Windows.Forms.TextBox()
        Me.TitleLeftLabel = New System.Windows.Forms.Label()
        Me.TitleLeftNoteBox = New System.Windows.Forms.TextBox()
        Me.FooterLeftLabel = New System.Windows.Forms.Label()
        Me.FooterLeftBox = New System.Windows.Forms.TextBox()
        Me.FooterRightLabel = New System.Windows.Forms.Label()
        Me.FooterRightBox = New System.Windows.Forms.TextBox()
        Me.FooterCenterLabel = New System.Windows.Forms.Label()
        Me.FooterCenterBox = New System.Windows.Forms.TextBox()
        Me.FooterTextLabel = New System.Windows.Forms.Label()
        Me.FooterTextBox = New System.Windows.Forms.TextBox()
        Me.HeaderCenterLabel = New System.Windows.Forms.Label()
        Me.HeaderCenterBox = New System.Windows.Forms.TextBox()
        Me.HeaderLeftLabel = New System.Windows.Forms.Label()
        Me.HeaderLeftBox = New System.Windows.Forms.TextBox()
        Me.HeaderRightLabel = New System.Windows.Forms.Label()
        Me.HeaderRightBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TitleBox = New System.Windows.Forms.TextBox()
        Me.NotShowCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OkButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.OkButton.Location = New System.Drawing.Point(340, 616)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OkButton.Name = "OKButt"
        Me.OkButton.Size = New System.Drawing.Size(75, 37)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "تأیید"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'TitleCenterNoteBox
        '
        Me.TitleCenterNoteBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleCenterNoteBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TitleCenterNoteBox.Location = New System.Drawing.Point(235, 206)
        Me.TitleCenterNoteBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TitleCenterNoteBox.MaxLength = 250
        Me.TitleCenterNoteBox.Multiline = True
        Me.TitleCenterNoteBox.Name = "TitleCenterTxt_"
        Me.TitleCenterNoteBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TitleCenterNoteBox.Size = New System.Drawing.Size(281, 133)
        Me.TitleCenterNoteBox.TabIndex = 1
        Me.TitleCenterNoteBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TitleCenterLabel
        '
        Me.TitleCenterLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleCenterLabel.AutoSize = True
        Me.TitleCenterLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TitleCenterLabel.Location = New System.Drawing.Point(331, 182)
        Me.TitleCenterLabel.Name = "Label37"
        Me.TitleCenterLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TitleCenterLabel.Size = New System.Drawing.Size(84, 24)
        Me.TitleCenterLabel.TabIndex = 405
        Me.TitleCenterLabel.Text = "عنوان هرصفحه"
        Me.TitleCenterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleRightLabel
        '
        Me.TitleRightLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleRightLabel.AutoSize = True
        Me.TitleRightLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TitleRightLabel.Location = New System.Drawing.Point(78, 182)
        Me.TitleRightLabel.Name = "Label1"
        Me.TitleRightLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TitleRightLabel.Size = New System.Drawing.Size(84, 24)
        Me.TitleRightLabel.TabIndex = 407
        Me.TitleRightLabel.Text = "عنوان هرصفحه"
        Me.TitleRightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleRightNoteBox
        '
        Me.TitleRightNoteBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleRightNoteBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TitleRightNoteBox.Location = New System.Drawing.Point(12, 206)
        Me.TitleRightNoteBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TitleRightNoteBox.MaxLength = 250
        Me.TitleRightNoteBox.Multiline = True
        Me.TitleRightNoteBox.Name = "TitleRightTxt_"
        Me.TitleRightNoteBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TitleRightNoteBox.Size = New System.Drawing.Size(217, 133)
        Me.TitleRightNoteBox.TabIndex = 406
        '
        'TitleLeftLabel
        '
        Me.TitleLeftLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleLeftLabel.AutoSize = True
        Me.TitleLeftLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TitleLeftLabel.Location = New System.Drawing.Point(589, 182)
        Me.TitleLeftLabel.Name = "Label2"
        Me.TitleLeftLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TitleLeftLabel.Size = New System.Drawing.Size(84, 24)
        Me.TitleLeftLabel.TabIndex = 409
        Me.TitleLeftLabel.Text = "عنوان هرصفحه"
        Me.TitleLeftLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleLeftNoteBox
        '
        Me.TitleLeftNoteBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleLeftNoteBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TitleLeftNoteBox.Location = New System.Drawing.Point(522, 206)
        Me.TitleLeftNoteBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TitleLeftNoteBox.MaxLength = 250
        Me.TitleLeftNoteBox.Multiline = True
        Me.TitleLeftNoteBox.Name = "TitleLeftTxt_"
        Me.TitleLeftNoteBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TitleLeftNoteBox.Size = New System.Drawing.Size(219, 133)
        Me.TitleLeftNoteBox.TabIndex = 408
        Me.TitleLeftNoteBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FooterLeftLabel
        '
        Me.FooterLeftLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterLeftLabel.AutoSize = True
        Me.FooterLeftLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FooterLeftLabel.Location = New System.Drawing.Point(605, 341)
        Me.FooterLeftLabel.Name = "Label3"
        Me.FooterLeftLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FooterLeftLabel.Size = New System.Drawing.Size(53, 24)
        Me.FooterLeftLabel.TabIndex = 415
        Me.FooterLeftLabel.Text = "زیرنویس"
        Me.FooterLeftLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FooterLeftBox
        '
        Me.FooterLeftBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterLeftBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FooterLeftBox.Location = New System.Drawing.Point(522, 365)
        Me.FooterLeftBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FooterLeftBox.MaxLength = 250
        Me.FooterLeftBox.Multiline = True
        Me.FooterLeftBox.Name = "FooterLeftTxt"
        Me.FooterLeftBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FooterLeftBox.Size = New System.Drawing.Size(219, 139)
        Me.FooterLeftBox.TabIndex = 414
        Me.FooterLeftBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FooterRightLabel
        '
        Me.FooterRightLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterRightLabel.AutoSize = True
        Me.FooterRightLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FooterRightLabel.Location = New System.Drawing.Point(94, 341)
        Me.FooterRightLabel.Name = "Label4"
        Me.FooterRightLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FooterRightLabel.Size = New System.Drawing.Size(53, 24)
        Me.FooterRightLabel.TabIndex = 413
        Me.FooterRightLabel.Text = "زیرنویس"
        Me.FooterRightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FooterRightBox
        '
        Me.FooterRightBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterRightBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FooterRightBox.Location = New System.Drawing.Point(12, 365)
        Me.FooterRightBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FooterRightBox.MaxLength = 250
        Me.FooterRightBox.Multiline = True
        Me.FooterRightBox.Name = "FooterRightTxt"
        Me.FooterRightBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FooterRightBox.Size = New System.Drawing.Size(217, 139)
        Me.FooterRightBox.TabIndex = 412
        '
        'FooterCenterLabel
        '
        Me.FooterCenterLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterCenterLabel.AutoSize = True
        Me.FooterCenterLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FooterCenterLabel.Location = New System.Drawing.Point(347, 341)
        Me.FooterCenterLabel.Name = "Label5"
        Me.FooterCenterLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FooterCenterLabel.Size = New System.Drawing.Size(53, 24)
        Me.FooterCenterLabel.TabIndex = 411
        Me.FooterCenterLabel.Text = "زیرنویس"
        Me.FooterCenterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FooterCenterBox
        '
        Me.FooterCenterBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterCenterBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FooterCenterBox.Location = New System.Drawing.Point(235, 365)
        Me.FooterCenterBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FooterCenterBox.MaxLength = 250
        Me.FooterCenterBox.Multiline = True
        Me.FooterCenterBox.Name = "FooterCenterTxt"
        Me.FooterCenterBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FooterCenterBox.Size = New System.Drawing.Size(281, 139)
        Me.FooterCenterBox.TabIndex = 410
        Me.FooterCenterBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FooterTextLabel
        '
        Me.FooterTextLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterTextLabel.AutoSize = True
        Me.FooterTextLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FooterTextLabel.Location = New System.Drawing.Point(344, 504)
        Me.FooterTextLabel.Name = "Label6"
        Me.FooterTextLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FooterTextLabel.Size = New System.Drawing.Size(53, 24)
        Me.FooterTextLabel.TabIndex = 419
        Me.FooterTextLabel.Text = "زیرنویس"
        Me.FooterTextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FooterTextBox
        '
        Me.FooterTextBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FooterTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.FooterTextBox.Location = New System.Drawing.Point(12, 532)
        Me.FooterTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FooterTextBox.MaxLength = 250
        Me.FooterTextBox.Multiline = True
        Me.FooterTextBox.Name = "FooterTxt"
        Me.FooterTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FooterTextBox.Size = New System.Drawing.Size(729, 79)
        Me.FooterTextBox.TabIndex = 418
        Me.FooterTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HeaderCenterLabel
        '
        Me.HeaderCenterLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderCenterLabel.AutoSize = True
        Me.HeaderCenterLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HeaderCenterLabel.Location = New System.Drawing.Point(341, 69)
        Me.HeaderCenterLabel.Name = "Label7"
        Me.HeaderCenterLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.HeaderCenterLabel.Size = New System.Drawing.Size(64, 24)
        Me.HeaderCenterLabel.TabIndex = 417
        Me.HeaderCenterLabel.Text = "عنوان اولیه"
        Me.HeaderCenterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeaderCenterBox
        '
        Me.HeaderCenterBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderCenterBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.HeaderCenterBox.Location = New System.Drawing.Point(235, 97)
        Me.HeaderCenterBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HeaderCenterBox.MaxLength = 250
        Me.HeaderCenterBox.Multiline = True
        Me.HeaderCenterBox.Name = "TitleCenterTxt"
        Me.HeaderCenterBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HeaderCenterBox.Size = New System.Drawing.Size(281, 81)
        Me.HeaderCenterBox.TabIndex = 416
        Me.HeaderCenterBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HeaderLeftLabel
        '
        Me.HeaderLeftLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderLeftLabel.AutoSize = True
        Me.HeaderLeftLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HeaderLeftLabel.Location = New System.Drawing.Point(599, 73)
        Me.HeaderLeftLabel.Name = "Label8"
        Me.HeaderLeftLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.HeaderLeftLabel.Size = New System.Drawing.Size(64, 24)
        Me.HeaderLeftLabel.TabIndex = 421
        Me.HeaderLeftLabel.Text = "عنوان اولیه"
        Me.HeaderLeftLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeaderLeftBox
        '
        Me.HeaderLeftBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderLeftBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.HeaderLeftBox.Location = New System.Drawing.Point(522, 97)
        Me.HeaderLeftBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HeaderLeftBox.MaxLength = 250
        Me.HeaderLeftBox.Multiline = True
        Me.HeaderLeftBox.Name = "TitleLeftTxt"
        Me.HeaderLeftBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HeaderLeftBox.Size = New System.Drawing.Size(219, 81)
        Me.HeaderLeftBox.TabIndex = 420
        Me.HeaderLeftBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HeaderRightLabel
        '
        Me.HeaderRightLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderRightLabel.AutoSize = True
        Me.HeaderRightLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.HeaderRightLabel.Location = New System.Drawing.Point(88, 73)
        Me.HeaderRightLabel.Name = "Label9"
        Me.HeaderRightLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.HeaderRightLabel.Size = New System.Drawing.Size(64, 24)
        Me.HeaderRightLabel.TabIndex = 423
        Me.HeaderRightLabel.Text = "عنوان اولیه"
        Me.HeaderRightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeaderRightBox
        '
        Me.HeaderRightBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderRightBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.HeaderRightBox.Location = New System.Drawing.Point(12, 97)
        Me.HeaderRightBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HeaderRightBox.MaxLength = 250
        Me.HeaderRightBox.Multiline = True
        Me.HeaderRightBox.Name = "TitleRightTxt"
        Me.HeaderRightBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HeaderRightBox.Size = New System.Drawing.Size(217, 81)
        Me.HeaderRightBox.TabIndex = 422
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(351, -5)
        Me.TitleLabel.Name = "Label10"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TitleLabel.Size = New System.Drawing.Size(38, 24)
        Me.TitleLabel.TabIndex = 425
        Me.TitleLabel.Text = "عنوان"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleBox
        '
        Me.TitleBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleBox.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.TitleBox.Location = New System.Drawing.Point(12, 23)
        Me.TitleBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TitleBox.MaxLength = 250
        Me.TitleBox.Multiline = True
        Me.TitleBox.Name = "TitleTxt"
        Me.TitleBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TitleBox.Size = New System.Drawing.Size(729, 49)
        Me.TitleBox.TabIndex = 424
        Me.TitleBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NotShowCheckBox
        '
        Me.NotShowCheckBox.AutoSize = True
        Me.NotShowCheckBox.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NotShowCheckBox.Location = New System.Drawing.Point(12, 621)
        Me.NotShowCheckBox.Name = "CBNotShow"
        Me.NotShowCheckBox.Size = New System.Drawing.Size(86, 28)
        Me.NotShowCheckBox.TabIndex = 426
        Me.NotShowCheckBox.Text = "عدم نمایش"
        Me.NotShowCheckBox.UseVisualStyleBackColor = True
        '
        'PrintText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(753, 654)
        Me.Controls.Add(Me.NotShowCheckBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TitleBox)
        Me.Controls.Add(Me.HeaderRightLabel)
        Me.Controls.Add(Me.HeaderRightBox)
        Me.Controls.Add(Me.HeaderLeftLabel)
        Me.Controls.Add(Me.HeaderLeftBox)
        Me.Controls.Add(Me.FooterTextLabel)
        Me.Controls.Add(Me.FooterTextBox)
        Me.Controls.Add(Me.HeaderCenterLabel)
        Me.Controls.Add(Me.HeaderCenterBox)
        Me.Controls.Add(Me.FooterLeftLabel)
        Me.Controls.Add(Me.FooterLeftBox)
        Me.Controls.Add(Me.FooterRightLabel)
        Me.Controls.Add(Me.FooterRightBox)
        Me.Controls.Add(Me.FooterCenterLabel)
        Me.Controls.Add(Me.FooterCenterBox)
        Me.Controls.Add(Me.TitleLeftLabel)
        Me.Controls.Add(Me.TitleLeftNoteBox)
        Me.Controls.Add(Me.TitleRightLabel)
        Me.Controls.Add(Me.TitleRightNoteBox)
        Me.Controls.Add(Me.TitleCenterLabel)
        Me.Controls.Add(Me.TitleCenterNoteBox)
        Me.Controls.Add(Me.OkButton)
        Me.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintText"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "عنوان و زیرنویس چاپ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents TitleCenterNoteBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleCenterLabel As System.Windows.Forms.Label
    Friend WithEvents TitleRightLabel As System.Windows.Forms.Label
    Friend WithEvents TitleRightNoteBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLeftLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLeftNoteBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterLeftLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLeftBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterRightLabel As System.Windows.Forms.Label
    Friend WithEvents FooterRightBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterCenterLabel As System.Windows.Forms.Label
    Friend WithEvents FooterCenterBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterTextLabel As System.Windows.Forms.Label
    Friend WithEvents FooterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderCenterLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderCenterBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderLeftLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderLeftBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderRightLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderRightBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents NotShowCheckBox As System.Windows.Forms.CheckBox
End Class
