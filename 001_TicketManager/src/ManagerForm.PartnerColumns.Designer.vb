Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PartnerCompaniesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TicketIdColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TitleColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PriorityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EscalatedColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CashierColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents AssigneeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TagsColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NotesColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContactColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmailColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NotifiedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FlaggedColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PinnedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents WatchersColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LinkColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeLogColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents FilterLabel2 As System.Windows.Forms.Label
    Friend WithEvents DateFilterCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterLabel3 As System.Windows.Forms.Label
End Class
