<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConductorForm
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
        Me.components = New System.ComponentModel.Container()
        Me.TicketCodeLabel = New System.Windows.Forms.Label()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.TrackingCodeTextBox = New System.Windows.Forms.TextBox()
        Me.MuseumComboBox = New System.Windows.Forms.ComboBox()
        Me.LocationLabel = New System.Windows.Forms.Label()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TicketGrid = New System.Windows.Forms.DataGridView()
        Me.UsedColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PriceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MuseumIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.StatusPanel.SuspendLayout()
        CType(Me.TicketGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TicketCodeLabel
        '
        Me.TicketCodeLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TicketCodeLabel.AutoSize = True
        Me.TicketCodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TicketCodeLabel.Location = New System.Drawing.Point(350, 224)
        Me.TicketCodeLabel.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.TicketCodeLabel.Name = "Label22"
        Me.TicketCodeLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TicketCodeLabel.Size = New System.Drawing.Size(54, 24)
        Me.TicketCodeLabel.TabIndex = 6
        Me.TicketCodeLabel.Text = "کد بلیط:"
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ConfirmButton.Location = New System.Drawing.Point(16, 266)
        Me.ConfirmButton.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.ConfirmButton.Name = "OKButt"
        Me.ConfirmButton.Size = New System.Drawing.Size(144, 32)
        Me.ConfirmButton.TabIndex = 5
        Me.ConfirmButton.TabStop = False
        Me.ConfirmButton.Text = "تأیید"
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'TrackingCodeTextBox
        '
        Me.TrackingCodeTextBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TrackingCodeTextBox.Location = New System.Drawing.Point(16, 221)
        Me.TrackingCodeTextBox.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.TrackingCodeTextBox.MaxLength = 22
        Me.TrackingCodeTextBox.Name = "TrackingCodeTxt"
        Me.TrackingCodeTextBox.Size = New System.Drawing.Size(336, 31)
        Me.TrackingCodeTextBox.TabIndex = 4
        Me.TrackingCodeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MuseumComboBox
        '
        Me.MuseumComboBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MuseumComboBox.FormattingEnabled = True
        Me.MuseumComboBox.Location = New System.Drawing.Point(168, 266)
        Me.MuseumComboBox.Name = "CBMuseums"
        Me.MuseumComboBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MuseumComboBox.Size = New System.Drawing.Size(183, 32)
        Me.MuseumComboBox.TabIndex = 7
        Me.MuseumComboBox.Visible = False
        '
        'LocationLabel
        '
        Me.LocationLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LocationLabel.AutoSize = True
        Me.LocationLabel.BackColor = System.Drawing.Color.Transparent
        Me.LocationLabel.Location = New System.Drawing.Point(349, 269)
        Me.LocationLabel.Name = "Label1"
        Me.LocationLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LocationLabel.Size = New System.Drawing.Size(51, 24)
        Me.LocationLabel.TabIndex = 8
        Me.LocationLabel.Text = "موقعیت:"
        Me.LocationLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LocationLabel.Visible = False
        '
        'StatusPanel
        '
        Me.StatusPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.StatusPanel.Controls.Add(Me.StatusLabel)
        Me.StatusPanel.Controls.Add(Me.TrackingCodeTextBox)
        Me.StatusPanel.Controls.Add(Me.ConfirmButton)
        Me.StatusPanel.Controls.Add(Me.MuseumComboBox)
        Me.StatusPanel.Controls.Add(Me.TicketCodeLabel)
        Me.StatusPanel.Controls.Add(Me.LocationLabel)
        Me.StatusPanel.Location = New System.Drawing.Point(398, 159)
        Me.StatusPanel.Name = "Panel1"
        Me.StatusPanel.Size = New System.Drawing.Size(472, 311)
        Me.StatusPanel.TabIndex = 9
        '
        'StatusLabel
        '
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusLabel.Font = New System.Drawing.Font("B Nazanin", 28.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(16, 11)
        Me.StatusLabel.Name = "LabelStatus"
        Me.StatusLabel.Size = New System.Drawing.Size(441, 204)
        Me.StatusLabel.TabIndex = 9
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TicketGrid
        '
        Me.TicketGrid.AllowUserToAddRows = False
        Me.TicketGrid.AllowUserToDeleteRows = False
        Me.TicketGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TicketGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UsedColumn, Me.PriceColumn, Me.MuseumIdColumn, Me.NumberColumn})
        Me.TicketGrid.Location = New System.Drawing.Point(231, 490)
        Me.TicketGrid.Name = "DGVTicket"
        Me.TicketGrid.ReadOnly = True
        Me.TicketGrid.RowHeadersVisible = False
        Me.TicketGrid.Size = New System.Drawing.Size(225, 201)
        Me.TicketGrid.TabIndex = 10
        Me.TicketGrid.Visible = False
        '
        'UsedColumn
        '
        Me.UsedColumn.DataPropertyName = "Used"
        Me.UsedColumn.HeaderText = "Used"
        Me.UsedColumn.Name = "UsedCol"
        Me.UsedColumn.ReadOnly = True
        Me.UsedColumn.Width = 50
        '
        'PriceColumn
        '
        Me.PriceColumn.DataPropertyName = "Price"
        Me.PriceColumn.HeaderText = "Price"
        Me.PriceColumn.Name = "Price"
        Me.PriceColumn.ReadOnly = True
        Me.PriceColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PriceColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PriceColumn.Width = 50
        '
        'MuseumIdColumn
        '
        Me.MuseumIdColumn.DataPropertyName = "MuseumID"
        Me.MuseumIdColumn.HeaderText = "MuseumID"
        Me.MuseumIdColumn.Name = "MuseumID"
        Me.MuseumIdColumn.ReadOnly = True
        Me.MuseumIdColumn.Width = 50
        '
        'NumberColumn
        '
        Me.NumberColumn.DataPropertyName = "Number"
        Me.NumberColumn.HeaderText = "Number"
        Me.NumberColumn.Name = "Number"
        Me.NumberColumn.ReadOnly = True
        Me.NumberColumn.Width = 50
        '
        'CheckTimer
        '
        Me.CheckTimer.Interval = 3000
        '
        'MainPanel
        '
        Me.MainPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainPanel.Controls.Add(Me.StatusPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "Panel2"
        Me.MainPanel.Size = New System.Drawing.Size(1278, 695)
        Me.MainPanel.TabIndex = 11
        '
        'ConductorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1278, 695)
        Me.Controls.Add(Me.TicketGrid)
        Me.Controls.Add(Me.MainPanel)
        Me.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Name = "ConductorForm"
        Me.Text = "ConductorForm"
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        CType(Me.TicketGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TicketCodeLabel As System.Windows.Forms.Label
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents TrackingCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MuseumComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LocationLabel As System.Windows.Forms.Label
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents TicketGrid As System.Windows.Forms.DataGridView
    Friend WithEvents UsedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MuseumIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CheckTimer As System.Windows.Forms.Timer
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
End Class
