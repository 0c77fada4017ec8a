<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectedPlace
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
        Me.PlaceGrid = New System.Windows.Forms.DataGridView()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.PlaceIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TopicColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SelectColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PriceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiscountColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.PlaceGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PlaceGrid
        '
        Me.PlaceGrid.AllowUserToAddRows = False
        Me.PlaceGrid.AllowUserToDeleteRows = False
        Me.PlaceGrid.AllowUserToOrderColumns = True
        Me.PlaceGrid.BackgroundColor = System.Drawing.Color.White
        Me.PlaceGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PlaceGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.PlaceGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PlaceGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PlaceGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PlaceGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PlaceIdColumn, Me.TopicColumn, Me.SelectColumn, Me.PriceColumn, Me.DiscountColumn})
        Me.PlaceGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlaceGrid.EnableHeadersVisualStyles = False
        Me.PlaceGrid.Location = New System.Drawing.Point(0, 0)
        Me.PlaceGrid.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.PlaceGrid.Name = "DGVPlaceAccess"
        Me.PlaceGrid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PlaceGrid.RowHeadersVisible = False
        Me.PlaceGrid.RowTemplate.Height = 30
        Me.PlaceGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PlaceGrid.Size = New System.Drawing.Size(284, 352)
        Me.PlaceGrid.TabIndex = 441
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SaveButton.Location = New System.Drawing.Point(112, 359)
        Me.SaveButton.Name = "Save"
        Me.SaveButton.Size = New System.Drawing.Size(75, 32)
        Me.SaveButton.TabIndex = 442
        Me.SaveButton.Text = "تأیید"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'PlaceIdColumn
        '
        Me.PlaceIdColumn.DataPropertyName = "PlaceID"
        Me.PlaceIdColumn.Frozen = True
        Me.PlaceIdColumn.HeaderText = "کد"
        Me.PlaceIdColumn.Name = "PlaceIDCol"
        Me.PlaceIdColumn.Visible = False
        Me.PlaceIdColumn.Width = 35
        '
        'TopicColumn
        '
        Me.TopicColumn.DataPropertyName = "Topic"
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TopicColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.TopicColumn.Frozen = True
        Me.TopicColumn.HeaderText = "نام"
        Me.TopicColumn.Name = "TopicCol"
        Me.TopicColumn.ReadOnly = True
        Me.TopicColumn.Width = 200
        '
        'SelectColumn
        '
        Me.SelectColumn.DataPropertyName = "Select"
        Me.SelectColumn.Frozen = True
        Me.SelectColumn.HeaderText = "انتخاب"
        Me.SelectColumn.Name = "SelectCol"
        Me.SelectColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SelectColumn.Width = 50
        '
        'PriceColumn
        '
        Me.PriceColumn.DataPropertyName = "Price"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle3.Format = "N0"
        Me.PriceColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.PriceColumn.HeaderText = "مبلغ"
        Me.PriceColumn.MaxInputLength = 10
        Me.PriceColumn.Name = "PriceCol"
        Me.PriceColumn.ReadOnly = True
        Me.PriceColumn.Visible = False
        Me.PriceColumn.Width = 50
        '
        'DiscountColumn
        '
        Me.DiscountColumn.DataPropertyName = "Discount"
        DataGridViewCellStyle4.Font = New System.Drawing.Font("B Nazanin", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle4.Format = "N0"
        Me.DiscountColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.DiscountColumn.HeaderText = "تخفیف"
        Me.DiscountColumn.MaxInputLength = 10
        Me.DiscountColumn.Name = "DiscountCol"
        Me.DiscountColumn.Visible = False
        Me.DiscountColumn.Width = 50
        '
        'SelectedPlace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 395)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.PlaceGrid)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectedPlace"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "انتخاب سطح دسترسی ها"
        CType(Me.PlaceGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PlaceGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents PlaceIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TopicColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SelectColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
