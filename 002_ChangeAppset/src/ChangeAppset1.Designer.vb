Partial Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ActionButtonOne As System.Windows.Forms.Button
    Friend WithEvents ActionButtonTwo As System.Windows.Forms.Button
    Friend WithEvents ActionButtonThree As System.Windows.Forms.Button
    Friend WithEvents ActionButtonFour As System.Windows.Forms.Button
    Friend WithEvents ActionButtonFive As System.Windows.Forms.Button
    Friend WithEvents ActionButtonSix As System.Windows.Forms.Button
    Friend WithEvents FilePathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxTwo As System.Windows.Forms.TextBox
    Friend WithEvents DatabaseTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxFour As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxFive As System.Windows.Forms.TextBox
    Friend WithEvents NumberBoxOne As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumberBoxTwo As System.Windows.Forms.NumericUpDown
    Friend WithEvents ActionButtonSeven As System.Windows.Forms.Button
    Friend WithEvents ActionButtonEight As System.Windows.Forms.Button
    Friend WithEvents NumberBoxThree As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumberBoxFour As System.Windows.Forms.NumericUpDown
    Friend WithEvents InputTextBoxSix As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxSeven As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxEight As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxNine As System.Windows.Forms.TextBox
    Friend WithEvents DatabaseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConfirmPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ActionButtonNine As System.Windows.Forms.Button
    Friend WithEvents ActionButtonTen As System.Windows.Forms.Button
    Friend WithEvents NumberBoxFive As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumberBoxSix As System.Windows.Forms.NumericUpDown
    Friend WithEvents ActionButtonEleven As System.Windows.Forms.Button
    Friend WithEvents ActionButtonTwelve As System.Windows.Forms.Button
    Friend WithEvents InputTextBoxTwelve As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxThirteen As System.Windows.Forms.TextBox
    Friend WithEvents NumberBoxSeven As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumberBoxEight As System.Windows.Forms.NumericUpDown
    Friend WithEvents ActionButtonThirteen As System.Windows.Forms.Button
    Friend WithEvents InputTextBoxFourteen As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBoxFifteen As System.Windows.Forms.TextBox
    Friend WithEvents ActionButtonFourteen As System.Windows.Forms.Button
    Friend WithEvents ActionButtonFifteen As System.Windows.Forms.Button
    Friend WithEvents PanelOne As System.Windows.Forms.Panel
    Friend WithEvents ActionButtonSixteen As System.Windows.Forms.Button
End Class
