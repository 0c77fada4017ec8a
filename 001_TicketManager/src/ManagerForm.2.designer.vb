Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents OverviewTab As System.Windows.Forms.TabPage
    Friend WithEvents RollNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemsGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents RollComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RollLabel As System.Windows.Forms.Label
    Friend WithEvents RollButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton2 As System.Windows.Forms.Button
    Friend WithEvents AttachmentsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DescriptionTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents KiosksButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents AssigneeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HistoryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents EntriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomerCategoryTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomerCategoriesButton As System.Windows.Forms.Button
    Friend WithEvents CustomerCategoriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MuseumTab As System.Windows.Forms.TabPage
    Friend WithEvents AddMuseumButton As System.Windows.Forms.Button
    Friend WithEvents MuseumsButton As System.Windows.Forms.Button
    Friend WithEvents ItemsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents MainTabs2 As System.Windows.Forms.TabControl
    Friend WithEvents ArchiveTab As System.Windows.Forms.TabPage
    Friend WithEvents ExportPaymentsButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ActiveCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents MasterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CancelledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DurationUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DueDateLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerLabel As System.Windows.Forms.Label
    Friend WithEvents DateReportTab As System.Windows.Forms.TabPage
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
End Class
