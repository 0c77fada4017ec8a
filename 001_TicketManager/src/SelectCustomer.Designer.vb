<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectCustomer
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CustomerGrid = New System.Windows.Forms.DataGridView()
        Me.SearchCustomerButton = New System.Windows.Forms.Button()
        Me.SearchCustomerTextBox = New System.Windows.Forms.TextBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.CustomerCodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CustomerIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FullNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PhoneColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MobileColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddressColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SelectColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CompanyIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CourierCostColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RegistrationDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiscountPercentColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MelliCodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ElseTelsColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FavoriteFoodColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CharacterTypeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CulturalBrigadeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EconomicBrigadeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NeighbourhoodIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SexColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarriedColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InfantColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChildColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarriageDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AgeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PostalCodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValidityTimeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.CustomerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomerGrid
        '
        Me.CustomerGrid.AllowUserToAddRows = False
        Me.CustomerGrid.AllowUserToDeleteRows = False
        Me.CustomerGrid.AllowUserToOrderColumns = True
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CustomerGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.CustomerGrid.BackgroundColor = System.Drawing.Color.White
        Me.CustomerGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CustomerGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.CustomerGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle8.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CustomerGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.CustomerGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomerGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CustomerCodeColumn, Me.CustomerIdColumn, Me.FullNameColumn, Me.PhoneColumn, Me.MobileColumn, Me.AddressColumn, Me.SelectColumn, Me.CompanyIdColumn, Me.CourierCostColumn, Me.RegistrationDateColumn, Me.DescriptionColumn, Me.DiscountPercentColumn, Me.MelliCodeColumn, Me.ElseTelsColumn, Me.FavoriteFoodColumn, Me.CharacterTypeColumn, Me.CulturalBrigadeColumn, Me.EconomicBrigadeColumn, Me.NeighbourhoodIdColumn, Me.SexColumn, Me.MarriedColumn, Me.InfantColumn, Me.ChildColumn, Me.BirthDateColumn, Me.MarriageDateColumn, Me.AgeColumn, Me.PostalCodeColumn, Me.ValidityTimeColumn})
        Me.CustomerGrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CustomerGrid.EnableHeadersVisualStyles = False
        Me.CustomerGrid.Location = New System.Drawing.Point(0, 37)
        Me.CustomerGrid.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.CustomerGrid.Name = "DGVCustomer"
        Me.CustomerGrid.ReadOnly = True
        Me.CustomerGrid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CustomerGrid.RowHeadersVisible = False
        Me.CustomerGrid.RowTemplate.Height = 50
        Me.CustomerGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CustomerGrid.Size = New System.Drawing.Size(749, 360)
        Me.CustomerGrid.TabIndex = 83
        '
        'SearchCustomerButton
        '
        Me.SearchCustomerButton.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SearchCustomerButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.SearchCustomerButton.Location = New System.Drawing.Point(441, 2)
        Me.SearchCustomerButton.Name = "SearchCustomerButt"
        Me.SearchCustomerButton.Size = New System.Drawing.Size(97, 31)
        Me.SearchCustomerButton.TabIndex = 365
        Me.SearchCustomerButton.Text = "جستجو"
        Me.SearchCustomerButton.UseVisualStyleBackColor = False
        '
        'SearchCustomerTextBox
        '
        Me.SearchCustomerTextBox.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SearchCustomerTextBox.Location = New System.Drawing.Point(292, 3)
        Me.SearchCustomerTextBox.Name = "SearchCustomerTxt"
        Me.SearchCustomerTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SearchCustomerTextBox.Size = New System.Drawing.Size(143, 31)
        Me.SearchCustomerTextBox.TabIndex = 364
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.AddButton.Font = New System.Drawing.Font("B Nazanin", 12.0!)
        Me.AddButton.Location = New System.Drawing.Point(544, 1)
        Me.AddButton.Name = "AddButt"
        Me.AddButton.Size = New System.Drawing.Size(97, 31)
        Me.AddButton.TabIndex = 366
        Me.AddButton.Text = "افزودن"
        Me.AddButton.UseVisualStyleBackColor = False
        Me.AddButton.Visible = False
        '
        'CustomerCodeColumn
        '
        Me.CustomerCodeColumn.DataPropertyName = "CustomerCode"
        Me.CustomerCodeColumn.Frozen = True
        Me.CustomerCodeColumn.HeaderText = "کد"
        Me.CustomerCodeColumn.Name = "CustomerCodeCol"
        Me.CustomerCodeColumn.ReadOnly = True
        Me.CustomerCodeColumn.Width = 50
        '
        'CustomerIdColumn
        '
        Me.CustomerIdColumn.DataPropertyName = "CustomerID"
        Me.CustomerIdColumn.Frozen = True
        Me.CustomerIdColumn.HeaderText = "CustomerID"
        Me.CustomerIdColumn.Name = "CustomerIDCol"
        Me.CustomerIdColumn.ReadOnly = True
        Me.CustomerIdColumn.Visible = False
        '
        'FullNameColumn
        '
        Me.FullNameColumn.DataPropertyName = "FullName"
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FullNameColumn.DefaultCellStyle = DataGridViewCellStyle9
        Me.FullNameColumn.Frozen = True
        Me.FullNameColumn.HeaderText = "نام"
        Me.FullNameColumn.Name = "FullNameCol"
        Me.FullNameColumn.ReadOnly = True
        Me.FullNameColumn.Width = 140
        '
        'PhoneColumn
        '
        Me.PhoneColumn.DataPropertyName = "Phone"
        Me.PhoneColumn.Frozen = True
        Me.PhoneColumn.HeaderText = "تلفن"
        Me.PhoneColumn.Name = "PhoneCol"
        Me.PhoneColumn.ReadOnly = True
        '
        'MobileColumn
        '
        Me.MobileColumn.DataPropertyName = "Mobile"
        Me.MobileColumn.Frozen = True
        Me.MobileColumn.HeaderText = "همراه"
        Me.MobileColumn.Name = "MobileCol"
        Me.MobileColumn.ReadOnly = True
        '
        'AddressColumn
        '
        Me.AddressColumn.DataPropertyName = "Address"
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AddressColumn.DefaultCellStyle = DataGridViewCellStyle10
        Me.AddressColumn.Frozen = True
        Me.AddressColumn.HeaderText = "آدرس"
        Me.AddressColumn.Name = "AddressCol"
        Me.AddressColumn.ReadOnly = True
        Me.AddressColumn.Width = 200
        '
        'SelectColumn
        '
        Me.SelectColumn.DataPropertyName = "SelectVal"
        Me.SelectColumn.Frozen = True
        Me.SelectColumn.HeaderText = "انتخاب"
        Me.SelectColumn.Name = "SelectCol"
        Me.SelectColumn.ReadOnly = True
        Me.SelectColumn.Text = "انتخاب"
        Me.SelectColumn.UseColumnTextForButtonValue = True
        Me.SelectColumn.Width = 50
        '
        'CompanyIdColumn
        '
        Me.CompanyIdColumn.DataPropertyName = "CompanyID"
        Me.CompanyIdColumn.HeaderText = "CompanyID"
        Me.CompanyIdColumn.Name = "CompanyIDCol"
        Me.CompanyIdColumn.ReadOnly = True
        Me.CompanyIdColumn.Visible = False
        '
        'CourierCostColumn
        '
        Me.CourierCostColumn.DataPropertyName = "CourierCost"
        Me.CourierCostColumn.HeaderText = "CourierCost"
        Me.CourierCostColumn.Name = "CourierCostCol"
        Me.CourierCostColumn.ReadOnly = True
        Me.CourierCostColumn.Visible = False
        '
        'RegistrationDateColumn
        '
        Me.RegistrationDateColumn.DataPropertyName = "RegistrationDate"
        Me.RegistrationDateColumn.HeaderText = "RegistrationDate"
        Me.RegistrationDateColumn.Name = "RegistrationDateCol"
        Me.RegistrationDateColumn.ReadOnly = True
        Me.RegistrationDateColumn.Visible = False
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.DataPropertyName = "Description"
        Me.DescriptionColumn.HeaderText = "Description"
        Me.DescriptionColumn.Name = "DescriptionCol"
        Me.DescriptionColumn.ReadOnly = True
        Me.DescriptionColumn.Visible = False
        '
        'DiscountPercentColumn
        '
        Me.DiscountPercentColumn.DataPropertyName = "DiscountPercent"
        Me.DiscountPercentColumn.HeaderText = "DiscountPercent"
        Me.DiscountPercentColumn.Name = "DiscountPercentCOl"
        Me.DiscountPercentColumn.ReadOnly = True
        Me.DiscountPercentColumn.Visible = False
        '
        'MelliCodeColumn
        '
        Me.MelliCodeColumn.DataPropertyName = "MelliCode"
        Me.MelliCodeColumn.HeaderText = "MelliCode"
        Me.MelliCodeColumn.Name = "MelliCodeCol"
        Me.MelliCodeColumn.ReadOnly = True
        Me.MelliCodeColumn.Visible = False
        '
        'ElseTelsColumn
        '
        Me.ElseTelsColumn.DataPropertyName = "ElseTels"
        Me.ElseTelsColumn.HeaderText = "ElseTels"
        Me.ElseTelsColumn.Name = "ElseTelsCol"
        Me.ElseTelsColumn.ReadOnly = True
        Me.ElseTelsColumn.Visible = False
        '
        'FavoriteFoodColumn
        '
        Me.FavoriteFoodColumn.DataPropertyName = "FavoriteFood"
        Me.FavoriteFoodColumn.HeaderText = "FavoriteFood"
        Me.FavoriteFoodColumn.Name = "FavoriteFoodCol"
        Me.FavoriteFoodColumn.ReadOnly = True
        Me.FavoriteFoodColumn.Visible = False
        '
        'CharacterTypeColumn
        '
        Me.CharacterTypeColumn.DataPropertyName = "CharacterType"
        Me.CharacterTypeColumn.HeaderText = "CharacterType"
        Me.CharacterTypeColumn.Name = "CharacterTypeCol"
        Me.CharacterTypeColumn.ReadOnly = True
        Me.CharacterTypeColumn.Visible = False
        '
        'CulturalBrigadeColumn
        '
        Me.CulturalBrigadeColumn.DataPropertyName = "CulturalBrigade"
        Me.CulturalBrigadeColumn.HeaderText = "CulturalBrigade"
        Me.CulturalBrigadeColumn.Name = "CulturalBrigadeCol"
        Me.CulturalBrigadeColumn.ReadOnly = True
        Me.CulturalBrigadeColumn.Visible = False
        '
        'EconomicBrigadeColumn
        '
        Me.EconomicBrigadeColumn.DataPropertyName = "EconomicBrigade"
        Me.EconomicBrigadeColumn.HeaderText = "EconomicBrigade"
        Me.EconomicBrigadeColumn.Name = "EconomicBrigadeCol"
        Me.EconomicBrigadeColumn.ReadOnly = True
        Me.EconomicBrigadeColumn.Visible = False
        '
        'NeighbourhoodIdColumn
        '
        Me.NeighbourhoodIdColumn.DataPropertyName = "NeighbourhoodID"
        Me.NeighbourhoodIdColumn.HeaderText = "NeighbourhoodID"
        Me.NeighbourhoodIdColumn.Name = "NeighbourhoodIDCol"
        Me.NeighbourhoodIdColumn.ReadOnly = True
        Me.NeighbourhoodIdColumn.Visible = False
        '
        'SexColumn
        '
        Me.SexColumn.DataPropertyName = "Sex"
        Me.SexColumn.HeaderText = "Sex"
        Me.SexColumn.Name = "SexCol"
        Me.SexColumn.ReadOnly = True
        Me.SexColumn.Visible = False
        '
        'MarriedColumn
        '
        Me.MarriedColumn.DataPropertyName = "Married"
        Me.MarriedColumn.HeaderText = "Married"
        Me.MarriedColumn.Name = "MarriedCol"
        Me.MarriedColumn.ReadOnly = True
        Me.MarriedColumn.Visible = False
        '
        'InfantColumn
        '
        Me.InfantColumn.DataPropertyName = "Infant"
        Me.InfantColumn.HeaderText = "Infant"
        Me.InfantColumn.Name = "InfantCol"
        Me.InfantColumn.ReadOnly = True
        Me.InfantColumn.Visible = False
        '
        'ChildColumn
        '
        Me.ChildColumn.DataPropertyName = "Child"
        Me.ChildColumn.HeaderText = "Child"
        Me.ChildColumn.Name = "ChildCol"
        Me.ChildColumn.ReadOnly = True
        Me.ChildColumn.Visible = False
        '
        'BirthDateColumn
        '
        Me.BirthDateColumn.DataPropertyName = "BirthDate"
        Me.BirthDateColumn.HeaderText = "BirthDate"
        Me.BirthDateColumn.Name = "BirthDateCol"
        Me.BirthDateColumn.ReadOnly = True
        Me.BirthDateColumn.Visible = False
        '
        'MarriageDateColumn
        '
        Me.MarriageDateColumn.DataPropertyName = "MarriageDate"
        Me.MarriageDateColumn.HeaderText = "MarriageDate"
        Me.MarriageDateColumn.Name = "MarriageDateCol"
        Me.MarriageDateColumn.ReadOnly = True
        Me.MarriageDateColumn.Visible = False
        '
        'AgeColumn
        '
        Me.AgeColumn.DataPropertyName = "Age"
        Me.AgeColumn.HeaderText = "Age"
        Me.AgeColumn.Name = "AgeCol"
        Me.AgeColumn.ReadOnly = True
        Me.AgeColumn.Visible = False
        '
        'PostalCodeColumn
        '
        Me.PostalCodeColumn.DataPropertyName = "PostalCode"
        Me.PostalCodeColumn.HeaderText = "کدپستی"
        Me.PostalCodeColumn.Name = "PostalCodeCol"
        Me.PostalCodeColumn.ReadOnly = True
        Me.PostalCodeColumn.Visible = False
        '
        'ValidityTimeColumn
        '
        Me.ValidityTimeColumn.DataPropertyName = "ValidityTime"
        Me.ValidityTimeColumn.HeaderText = "بازه اعتبار"
        Me.ValidityTimeColumn.Name = "ValidityTimeCol"
        Me.ValidityTimeColumn.ReadOnly = True
        Me.ValidityTimeColumn.Width = 90
        '
        'SelectCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 397)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.SearchCustomerButton)
        Me.Controls.Add(Me.SearchCustomerTextBox)
        Me.Controls.Add(Me.CustomerGrid)
        Me.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectCustomer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "انتخاب مشترک"
        CType(Me.CustomerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CustomerGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchCustomerButton As System.Windows.Forms.Button
    Friend WithEvents SearchCustomerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CustomerCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomerIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MobileColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddressColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SelectColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CompanyIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CourierCostColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RegistrationDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscountPercentColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MelliCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ElseTelsColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FavoriteFoodColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CharacterTypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CulturalBrigadeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EconomicBrigadeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NeighbourhoodIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SexColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarriedColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InfantColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChildColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BirthDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarriageDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AgeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PostalCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValidityTimeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
