<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectFactures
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.CustomerGrid = New System.Windows.Forms.DataGridView
        Me.FactureNumberColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FactureIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FactureDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FactureTimeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValidityTimeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CashierKioskColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.CustomerCategoryColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.PayBillTypeColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        CType(Me.CustomerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomerGrid
        '
        Me.CustomerGrid.AllowUserToAddRows = False
        Me.CustomerGrid.AllowUserToDeleteRows = False
        Me.CustomerGrid.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CustomerGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.CustomerGrid.BackgroundColor = System.Drawing.Color.White
        Me.CustomerGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CustomerGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.CustomerGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CustomerGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.CustomerGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomerGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FactureNumberColumn, Me.FactureIdColumn, Me.FactureDateColumn, Me.FactureTimeColumn, Me.ValidityTimeColumn, Me.CashierKioskColumn, Me.CustomerCategoryColumn, Me.PayBillTypeColumn})
        Me.CustomerGrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CustomerGrid.EnableHeadersVisualStyles = False
        Me.CustomerGrid.Location = New System.Drawing.Point(0, 13)
        Me.CustomerGrid.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.CustomerGrid.Name = "DGVCustomer"
        Me.CustomerGrid.ReadOnly = True
        Me.CustomerGrid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CustomerGrid.RowHeadersVisible = False
        Me.CustomerGrid.RowTemplate.Height = 30
        Me.CustomerGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CustomerGrid.Size = New System.Drawing.Size(697, 384)
        Me.CustomerGrid.TabIndex = 83
        '
        'FactureNumberColumn
        '
        Me.FactureNumberColumn.DataPropertyName = "FactureNumber"
        Me.FactureNumberColumn.Frozen = True
        Me.FactureNumberColumn.HeaderText = "شماره"
        Me.FactureNumberColumn.Name = "FactureNumberCol"
        Me.FactureNumberColumn.ReadOnly = True
        Me.FactureNumberColumn.Width = 50
        '
        'FactureIdColumn
        '
        Me.FactureIdColumn.DataPropertyName = "FactureID"
        Me.FactureIdColumn.Frozen = True
        Me.FactureIdColumn.HeaderText = "FactureID"
        Me.FactureIdColumn.Name = "FactureIDCol"
        Me.FactureIdColumn.ReadOnly = True
        Me.FactureIdColumn.Visible = False
        '
        'FactureDateColumn
        '
        Me.FactureDateColumn.DataPropertyName = "FactureDate"
        DataGridViewCellStyle3.Format = "####/##/##"
        Me.FactureDateColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.FactureDateColumn.HeaderText = "تاریخ"
        Me.FactureDateColumn.Name = "FactureDateCol"
        Me.FactureDateColumn.ReadOnly = True
        '
        'FactureTimeColumn
        '
        Me.FactureTimeColumn.DataPropertyName = "FactureTime"
        DataGridViewCellStyle4.Format = "00:00"
        Me.FactureTimeColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.FactureTimeColumn.HeaderText = "زمان"
        Me.FactureTimeColumn.Name = "FactureTimeCol"
        Me.FactureTimeColumn.ReadOnly = True
        '
        'ValidityTimeColumn
        '
        Me.ValidityTimeColumn.DataPropertyName = "ValidityTime"
        Me.ValidityTimeColumn.HeaderText = "بازه استفاده"
        Me.ValidityTimeColumn.Name = "ValidityTimeCol"
        Me.ValidityTimeColumn.ReadOnly = True
        '
        'CashierKioskColumn
        '
        Me.CashierKioskColumn.DataPropertyName = "CashierID_KioskID"
        Me.CashierKioskColumn.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.CashierKioskColumn.HeaderText = "گیشه/کیوسک"
        Me.CashierKioskColumn.Name = "CashierID_KioskIDCol"
        Me.CashierKioskColumn.ReadOnly = True
        '
        'CustomerCategoryColumn
        '
        Me.CustomerCategoryColumn.DataPropertyName = "CustomerCategoryID"
        Me.CustomerCategoryColumn.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.CustomerCategoryColumn.HeaderText = "گونه"
        Me.CustomerCategoryColumn.Name = "CustomerCategoryIDCol"
        Me.CustomerCategoryColumn.ReadOnly = True
        '
        'PayBillTypeColumn
        '
        Me.PayBillTypeColumn.DataPropertyName = "PayBillTypeID"
        Me.PayBillTypeColumn.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.PayBillTypeColumn.HeaderText = "پرداخت"
        Me.PayBillTypeColumn.Name = "PayBillTypeIDCol"
        Me.PayBillTypeColumn.ReadOnly = True
        '
        'SelectFactures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 397)
        Me.Controls.Add(Me.CustomerGrid)
        Me.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectFactures"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "انتخاب فاکتور"
        CType(Me.CustomerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CustomerGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FactureNumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FactureTimeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValidityTimeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CashierKioskColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CustomerCategoryColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents PayBillTypeColumn As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
