Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents RollNameBox As System.Windows.Forms.TextBox
    Friend WithEvents RollComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RollLabel As System.Windows.Forms.Label
    Friend WithEvents RollButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents KiosksButton As System.Windows.Forms.Button
    Friend WithEvents AssigneeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomerCategoryTab As System.Windows.Forms.TabPage
    Friend WithEvents CustomerCategoriesButton As System.Windows.Forms.Button
    Friend WithEvents CustomerCategoriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MuseumTab As System.Windows.Forms.TabPage
    Friend WithEvents AddMuseumButton As System.Windows.Forms.Button
    Friend WithEvents MuseumsButton As System.Windows.Forms.Button
    Friend WithEvents MainTabs2 As System.Windows.Forms.TabControl
    Friend WithEvents ExportPaymentsButton As System.Windows.Forms.Button
    Friend WithEvents CancelledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DueDateLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerLabel As System.Windows.Forms.Label
    Friend WithEvents DateReportTab As System.Windows.Forms.TabPage
End Class
