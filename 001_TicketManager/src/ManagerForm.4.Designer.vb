Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProvinceComboBox As ComboBox
    Friend WithEvents DueLabel As Label
    Friend WithEvents DueCombo As ComboBox
    Friend WithEvents MuseumLabel As Label
    Friend WithEvents CategoryComboBox As ComboBox
    Friend WithEvents OrdersGrid As DataGridView
    Friend WithEvents DetailsGrid As DataGridView
    Friend WithEvents HistoryGrid2 As DataGridView
    Friend WithEvents GeneralSettingsTab As TabPage
    Friend WithEvents SaveButton As Button
    Friend WithEvents OpenRadioButton2 As RadioButton
    Friend WithEvents ClosedRadioButton2 As RadioButton
    Friend WithEvents StartMinuteUpDown As NumericUpDown
    Friend WithEvents ThresholdLabel As Label
    Friend WithEvents EndHourUpDown As NumericUpDown
    Friend WithEvents HoursLabel As Label
    Friend WithEvents ItemIdColumn As DataGridViewTextBoxColumn
    Friend WithEvents TitleColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents ResolvedColumn2 As DataGridViewCheckBoxColumn
    Friend WithEvents MinCountUpDown As NumericUpDown
    Friend WithEvents SeverityLabel As Label
    Friend WithEvents EstimateUpDown As NumericUpDown
    Friend WithEvents EstimateLabel As Label
    Friend WithEvents EndMinuteUpDown2 As NumericUpDown
    Friend WithEvents QuantityLabel As Label
    Friend WithEvents ReferenceTextBox As TextBox
    Friend WithEvents SearchLabel2 As Label
    Friend WithEvents TitleTextBox As TextBox
    Friend WithEvents TitleLabel2 As Label
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents DeleteButton As Button
    Friend WithEvents FirstPictureBox As PictureBox
    Friend WithEvents FooterLabel As Label
    Friend WithEvents RefreshButton As Button
    Friend WithEvents RefreshLabel As Label
    Friend WithEvents ExportButton As Button
    Friend WithEvents IconPictureBox As PictureBox
    Friend WithEvents PrintButton As Button
    Friend WithEvents CloseButton2 As Button
    Friend WithEvents DescriptionTextBox As TextBox
    Friend WithEvents DescriptionLabel2 As Label
    Friend WithEvents CodeTextBox As TextBox
    Friend WithEvents NotesLabel As Label
    Friend WithEvents DetailsTab2 As TabPage
    Friend WithEvents DescriptionColumn As DataGridViewTextBoxColumn
    Friend WithEvents NoteColumn As DataGridViewTextBoxColumn
    Friend WithEvents DateColumn As DataGridViewTextBoxColumn
End Class
