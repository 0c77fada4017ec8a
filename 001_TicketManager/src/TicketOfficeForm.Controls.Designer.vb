Partial Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CancelTicketButton As System.Windows.Forms.Button
    Friend WithEvents EntryTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CommandButton2 As System.Windows.Forms.Button
    Friend WithEvents CommandButton3 As System.Windows.Forms.Button
    Friend WithEvents CommandButton4 As System.Windows.Forms.Button
    Friend WithEvents EntryTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CommandButton5 As System.Windows.Forms.Button
    Friend WithEvents QuantityBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents ContentPanel1 As System.Windows.Forms.Panel
    Friend WithEvents InfoLabel1 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel2 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel3 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel4 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel5 As System.Windows.Forms.Label
    Friend WithEvents CategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ContentPanel2 As System.Windows.Forms.Panel
    Friend WithEvents ChoiceRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents AmountRadio As System.Windows.Forms.RadioButton
    Friend WithEvents InfoLabel6 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel7 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel8 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel9 As System.Windows.Forms.Label
    Friend WithEvents EntryTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CommandButton6 As System.Windows.Forms.Button
    Friend WithEvents CommandButton7 As System.Windows.Forms.Button
    Friend WithEvents OptionComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents InfoLabel10 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel11 As System.Windows.Forms.Label
    Friend WithEvents DiscountCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CommandButton8 As System.Windows.Forms.Button
    Friend WithEvents InfoLabel12 As System.Windows.Forms.Label
    Friend WithEvents ChoiceRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents ChoiceRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents ContentPanel3 As System.Windows.Forms.Panel
    Friend WithEvents ContentPanel4 As System.Windows.Forms.Panel
    Friend WithEvents ChoiceRadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents InfoLabel13 As System.Windows.Forms.Label
    Friend WithEvents ChoiceRadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents OptionComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents InfoLabel14 As System.Windows.Forms.Label
    Friend WithEvents CommandButton9 As System.Windows.Forms.Button
    Friend WithEvents CustomerNameLabel As System.Windows.Forms.Label
    Friend WithEvents CommandButton10 As System.Windows.Forms.Button
    Friend WithEvents CommandButton11 As System.Windows.Forms.Button
End Class
