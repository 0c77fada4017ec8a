Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TicketIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SubjectColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusIconColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents PriorityColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AssigneeColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResolvedColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EscalatedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DueDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxCountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PageSizeLabel As System.Windows.Forms.Label
    Friend WithEvents AttachmentIconColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents UpdatedColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NotesColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OwnerColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProductColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MuseumNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MuseumButtonColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents FlaggedColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SeverityColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DepartmentColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocationColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResolutionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WatcherColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MilestoneColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReprintedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusPanel As Panel
    Friend WithEvents ButtonPanel As Panel
    Friend WithEvents FooterLabel2 As Label
End Class
