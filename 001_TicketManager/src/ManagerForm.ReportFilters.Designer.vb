Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MuseumColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChartPanel As System.Windows.Forms.Panel
    Friend WithEvents ChartTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents TextColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CancelRequestCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BreakdownCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CountriesGrid As System.Windows.Forms.DataGridView
End Class
