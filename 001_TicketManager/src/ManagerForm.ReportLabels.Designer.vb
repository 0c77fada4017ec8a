Partial Class ManagerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend WithEvents CardPaymentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend WithEvents CashPaymentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend WithEvents DailyReportRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MonthlyReportRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label

End Class
