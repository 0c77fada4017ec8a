Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonColumn1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents MuseumColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonColumn2 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CheckColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DescriptionTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents NoteTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents AllTicketsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents AssignedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ChartPanel As System.Windows.Forms.Panel
    Friend WithEvents ClearableTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ClearableTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ChartTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents TextColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ButtonColumn3 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ButtonColumn4 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ButtonColumn5 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ButtonColumn6 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CancelRequestCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BreakdownCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents ArchivedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AdvancedSettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CountriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
End Class
