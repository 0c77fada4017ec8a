Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
    Friend WithEvents CheckBox01 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox02 As System.Windows.Forms.CheckBox
    Friend WithEvents CountSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents DiscountSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend WithEvents PaymentSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend WithEvents NumberSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CardPaymentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend WithEvents CashPaymentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReferenceTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend WithEvents NoteTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend WithEvents Label09 As System.Windows.Forms.Label
    Friend WithEvents TextBox07 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox05 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox06 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox07 As System.Windows.Forms.CheckBox
    Friend WithEvents DailyReportRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MonthlyReportRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox01 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox02 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox03 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox04 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBox05 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBox06 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown01 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown02 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EndMinuteUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents EndHourUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox08 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox09 As System.Windows.Forms.ComboBox

End Class
