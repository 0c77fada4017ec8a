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

    ''' <summary>
    ''' WithEvents lets handlers bind to these fields with Handles clauses, so renaming a field also
    ''' means updating every Handles clause that names it.
    ''' </summary>
    Friend WithEvents IncludeDataCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IncludeSchemaCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox122 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents DropExistingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox182 As System.Windows.Forms.CheckBox

    ' Creates each control once, in the field the code uses, named as ChangeAppset1.vb declares it.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.ActionButtonOne = New System.Windows.Forms.Button()
        Me.ActionButtonTwo = New System.Windows.Forms.Button()
        Me.ActionButtonThree = New System.Windows.Forms.Button()
        Me.ActionButtonFour = New System.Windows.Forms.Button()
        Me.ActionButtonFive = New System.Windows.Forms.Button()
        Me.ActionButtonSix = New System.Windows.Forms.Button()
        Me.FilePathTextBox = New System.Windows.Forms.TextBox()
        Me.InputTextBoxTwo = New System.Windows.Forms.TextBox()
        Me.DatabaseTextBox2 = New System.Windows.Forms.TextBox()
        Me.InputTextBoxFour = New System.Windows.Forms.TextBox()
        Me.InputTextBoxFive = New System.Windows.Forms.TextBox()
        Me.NumberBoxOne = New System.Windows.Forms.NumericUpDown()
        Me.NumberBoxTwo = New System.Windows.Forms.NumericUpDown()
        Me.ActionButtonSeven = New System.Windows.Forms.Button()
        Me.ActionButtonEight = New System.Windows.Forms.Button()
        Me.NumberBoxThree = New System.Windows.Forms.NumericUpDown()
        Me.NumberBoxFour = New System.Windows.Forms.NumericUpDown()
        Me.InputTextBoxSix = New System.Windows.Forms.TextBox()
        Me.InputTextBoxSeven = New System.Windows.Forms.TextBox()
        Me.InputTextBoxEight = New System.Windows.Forms.TextBox()
        Me.InputTextBoxNine = New System.Windows.Forms.TextBox()
        Me.DatabaseTextBox = New System.Windows.Forms.TextBox()
        Me.ConfirmPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ActionButtonNine = New System.Windows.Forms.Button()
        Me.ActionButtonTen = New System.Windows.Forms.Button()
        Me.NumberBoxFive = New System.Windows.Forms.NumericUpDown()
        Me.NumberBoxSix = New System.Windows.Forms.NumericUpDown()
        Me.ActionButtonEleven = New System.Windows.Forms.Button()
        Me.ActionButtonTwelve = New System.Windows.Forms.Button()
        Me.InputTextBoxTwelve = New System.Windows.Forms.TextBox()
        Me.InputTextBoxThirteen = New System.Windows.Forms.TextBox()
        Me.NumberBoxSeven = New System.Windows.Forms.NumericUpDown()
        Me.NumberBoxEight = New System.Windows.Forms.NumericUpDown()
        Me.ActionButtonThirteen = New System.Windows.Forms.Button()
        Me.InputTextBoxFourteen = New System.Windows.Forms.TextBox()
        Me.InputTextBoxFifteen = New System.Windows.Forms.TextBox()
        Me.ActionButtonFourteen = New System.Windows.Forms.Button()
        Me.ActionButtonFifteen = New System.Windows.Forms.Button()
        Me.PanelOne = New System.Windows.Forms.Panel()
        Me.ActionButtonSixteen = New System.Windows.Forms.Button()
        Me.ActionButton1 = New System.Windows.Forms.Button()
        Me.ValueTextBox1 = New System.Windows.Forms.TextBox()
        Me.KeyInputTextBox1 = New System.Windows.Forms.TextBox()
        Me.ActionButton2 = New System.Windows.Forms.Button()
        Me.ActionButton3 = New System.Windows.Forms.Button()
        Me.ValueTextBox2 = New System.Windows.Forms.TextBox()
        Me.BackupPathTextBox = New System.Windows.Forms.TextBox()
        Me.ActionButton4 = New System.Windows.Forms.Button()
        Me.CheckOption1 = New System.Windows.Forms.CheckBox()
        Me.ActionButton5 = New System.Windows.Forms.Button()
        Me.CheckOption2 = New System.Windows.Forms.CheckBox()
        Me.CheckOption3 = New System.Windows.Forms.CheckBox()
        Me.ActionButton6 = New System.Windows.Forms.Button()
        Me.CheckOption4 = New System.Windows.Forms.CheckBox()
        Me.CheckOption5 = New System.Windows.Forms.CheckBox()
        Me.CheckOption6 = New System.Windows.Forms.CheckBox()
        Me.CheckOption7 = New System.Windows.Forms.CheckBox()
        Me.CheckOption8 = New System.Windows.Forms.CheckBox()
        Me.ActionButton7 = New System.Windows.Forms.Button()
        Me.ActionButton8 = New System.Windows.Forms.Button()
        Me.ChoiceBox1 = New System.Windows.Forms.ComboBox()
        Me.ChoiceBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckOption9 = New System.Windows.Forms.CheckBox()
        Me.CheckOption10 = New System.Windows.Forms.CheckBox()
        Me.ChoiceBox3 = New System.Windows.Forms.ComboBox()
        Me.ChoiceBox4 = New System.Windows.Forms.ComboBox()
        Me.ActionButton9 = New System.Windows.Forms.Button()
        Me.CheckOption11 = New System.Windows.Forms.CheckBox()
        Me.ActionButton102 = New System.Windows.Forms.Button()
        Me.CheckOption12 = New System.Windows.Forms.CheckBox()
        Me.ChoiceBox5 = New System.Windows.Forms.ComboBox()
        Me.ChoiceBox6 = New System.Windows.Forms.ComboBox()
        Me.ActionButton112 = New System.Windows.Forms.Button()
        Me.CheckOption13 = New System.Windows.Forms.CheckBox()
        Me.CheckOption14 = New System.Windows.Forms.CheckBox()
        Me.ActionButton12 = New System.Windows.Forms.Button()
        Me.CheckOption15 = New System.Windows.Forms.CheckBox()
        Me.CheckOption16 = New System.Windows.Forms.CheckBox()
        Me.ActionButton13 = New System.Windows.Forms.Button()
        Me.CheckOption17 = New System.Windows.Forms.CheckBox()
        Me.CheckOption18 = New System.Windows.Forms.CheckBox()
        Me.ActionButton14 = New System.Windows.Forms.Button()
        Me.ActionButton152 = New System.Windows.Forms.Button()
        Me.CheckOption19 = New System.Windows.Forms.CheckBox()
        Me.CheckOption20 = New System.Windows.Forms.CheckBox()
        Me.ChoiceBox7 = New System.Windows.Forms.ComboBox()
        Me.ChoiceBox8 = New System.Windows.Forms.ComboBox()
        Me.ActionButton01 = New System.Windows.Forms.Button()
        Me.NumericInput01 = New System.Windows.Forms.NumericUpDown()
        Me.NumericInput02 = New System.Windows.Forms.NumericUpDown()
        Me.ActionButton02 = New System.Windows.Forms.Button()
        Me.OptionCheckBox01 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox02 = New System.Windows.Forms.CheckBox()
        Me.ActionButton03 = New System.Windows.Forms.Button()
        Me.OptionCheckBox03 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox04 = New System.Windows.Forms.CheckBox()
        Me.ActionButton04 = New System.Windows.Forms.Button()
        Me.OptionCheckBox05 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox06 = New System.Windows.Forms.CheckBox()
        Me.ActionButton05 = New System.Windows.Forms.Button()
        Me.ActionButton06 = New System.Windows.Forms.Button()
        Me.AutoConnectCheckBox = New System.Windows.Forms.CheckBox()
        Me.EncryptCheckBox = New System.Windows.Forms.CheckBox()
        Me.ActionButton07 = New System.Windows.Forms.Button()
        Me.OptionCheckBox09 = New System.Windows.Forms.CheckBox()
        Me.LogCheckBox = New System.Windows.Forms.CheckBox()
        Me.ActionButton08 = New System.Windows.Forms.Button()
        Me.OptionCheckBox112 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox12 = New System.Windows.Forms.CheckBox()
        Me.ActionButton09 = New System.Windows.Forms.Button()
        Me.SelectionComboBox01 = New System.Windows.Forms.ComboBox()
        Me.SelectionComboBox02 = New System.Windows.Forms.ComboBox()
        Me.ActionButton10 = New System.Windows.Forms.Button()
        Me.ImportComboBox = New System.Windows.Forms.ComboBox()
        Me.ExportComboBox = New System.Windows.Forms.ComboBox()
        Me.SelectionComboBox05 = New System.Windows.Forms.ComboBox()
        Me.SelectionComboBox06 = New System.Windows.Forms.ComboBox()
        Me.OptionCheckBox132 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox142 = New System.Windows.Forms.CheckBox()
        Me.ActionButton11 = New System.Windows.Forms.Button()
        Me.LegacyComboBox = New System.Windows.Forms.ComboBox()
        Me.LegacyFormatComboBox = New System.Windows.Forms.ComboBox()
        Me.ActionButton122 = New System.Windows.Forms.Button()
        Me.OptionCheckBox15 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox162 = New System.Windows.Forms.CheckBox()
        Me.ActionButton132 = New System.Windows.Forms.Button()
        Me.OptionCheckBox172 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox18 = New System.Windows.Forms.CheckBox()
        Me.ActionButton142 = New System.Windows.Forms.Button()
        Me.ActionButton15 = New System.Windows.Forms.Button()
        Me.BackupCheckBox = New System.Windows.Forms.CheckBox()
        Me.CompressCheckBox = New System.Windows.Forms.CheckBox()
        Me.ActionButton16 = New System.Windows.Forms.Button()
        Me.ActionButton17 = New System.Windows.Forms.Button()
        Me.IncludeDataCheckBox = New System.Windows.Forms.CheckBox()
        Me.IncludeSchemaCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox6 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox7 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox8 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox9 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox10 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox11 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox122 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox13 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox14 = New System.Windows.Forms.CheckBox()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.DropExistingCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox16 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox17 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox182 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        Me.ActionButtonOne.Name = "PassButt"
        Me.ActionButtonOne.SetBounds(8, 8, 190, 24)
        Me.ActionButtonOne.Text = "PassButt"
        Me.Controls.Add(Me.ActionButtonOne)
        Me.ActionButtonTwo.Name = "SQLServerComputerName"
        Me.ActionButtonTwo.SetBounds(8, 34, 190, 24)
        Me.ActionButtonTwo.Text = "SQLServerComputerName"
        Me.Controls.Add(Me.ActionButtonTwo)
        Me.ActionButtonThree.Name = "SQLServerInstanceName"
        Me.ActionButtonThree.SetBounds(8, 60, 190, 24)
        Me.ActionButtonThree.Text = "SQLServerInstanceName"
        Me.Controls.Add(Me.ActionButtonThree)
        Me.ActionButtonFour.Name = "SmillingPortButt"
        Me.ActionButtonFour.SetBounds(8, 86, 190, 24)
        Me.ActionButtonFour.Text = "SmillingPortButt"
        Me.Controls.Add(Me.ActionButtonFour)
        Me.ActionButtonFive.Name = "BoardPortButt"
        Me.ActionButtonFive.SetBounds(8, 112, 190, 24)
        Me.ActionButtonFive.Text = "BoardPortButt"
        Me.Controls.Add(Me.ActionButtonFive)
        Me.ActionButtonSix.Name = "BrowsButt"
        Me.ActionButtonSix.SetBounds(8, 138, 190, 24)
        Me.ActionButtonSix.Text = "BrowsButt"
        Me.Controls.Add(Me.ActionButtonSix)
        Me.FilePathTextBox.Name = "TextBox1"
        Me.FilePathTextBox.SetBounds(8, 164, 190, 24)
        Me.Controls.Add(Me.FilePathTextBox)
        Me.InputTextBoxTwo.Name = "SQLServerUsernameText"
        Me.InputTextBoxTwo.SetBounds(8, 190, 190, 24)
        Me.Controls.Add(Me.InputTextBoxTwo)
        Me.DatabaseTextBox2.Name = "SQLServerPasswordText"
        Me.DatabaseTextBox2.SetBounds(8, 216, 190, 24)
        Me.Controls.Add(Me.DatabaseTextBox2)
        Me.InputTextBoxFour.Name = "SQLServerComputerNameText"
        Me.InputTextBoxFour.SetBounds(8, 242, 190, 24)
        Me.Controls.Add(Me.InputTextBoxFour)
        Me.InputTextBoxFive.Name = "SQLServerInstanceNameText"
        Me.InputTextBoxFive.SetBounds(8, 268, 190, 24)
        Me.Controls.Add(Me.InputTextBoxFive)
        Me.NumberBoxOne.Name = "SmilingPortVal"
        Me.NumberBoxOne.SetBounds(8, 294, 100, 24)
        Me.NumberBoxOne.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxOne)
        Me.NumberBoxTwo.Name = "BoardPortVal"
        Me.NumberBoxTwo.SetBounds(8, 320, 100, 24)
        Me.NumberBoxTwo.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxTwo)
        Me.ActionButtonSeven.Name = "ChangetomdbButt"
        Me.ActionButtonSeven.SetBounds(8, 346, 190, 24)
        Me.ActionButtonSeven.Text = "ChangetomdbButt"
        Me.Controls.Add(Me.ActionButtonSeven)
        Me.ActionButtonEight.Name = "ChangetoASIButt"
        Me.ActionButtonEight.SetBounds(8, 372, 190, 24)
        Me.ActionButtonEight.Text = "ChangetoASIButt"
        Me.Controls.Add(Me.ActionButtonEight)
        Me.NumberBoxThree.Name = "LastBoardPortVal"
        Me.NumberBoxThree.SetBounds(8, 398, 100, 24)
        Me.NumberBoxThree.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxThree)
        Me.NumberBoxFour.Name = "LastSmilingPortVal"
        Me.NumberBoxFour.SetBounds(8, 424, 100, 24)
        Me.NumberBoxFour.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxFour)
        Me.InputTextBoxSix.Name = "LastSQLServerInstanceNameText"
        Me.InputTextBoxSix.SetBounds(8, 450, 190, 24)
        Me.Controls.Add(Me.InputTextBoxSix)
        Me.InputTextBoxSeven.Name = "LastSQLServerComputerNameText"
        Me.InputTextBoxSeven.SetBounds(8, 476, 190, 24)
        Me.Controls.Add(Me.InputTextBoxSeven)
        Me.InputTextBoxEight.Name = "LastSQLServerPasswordText"
        Me.InputTextBoxEight.SetBounds(8, 502, 190, 24)
        Me.Controls.Add(Me.InputTextBoxEight)
        Me.InputTextBoxNine.Name = "LastSQLServerUsernameText"
        Me.InputTextBoxNine.SetBounds(8, 528, 190, 24)
        Me.Controls.Add(Me.InputTextBoxNine)
        Me.DatabaseTextBox.Name = "LastDataBaseNameText"
        Me.DatabaseTextBox.SetBounds(8, 554, 190, 24)
        Me.Controls.Add(Me.DatabaseTextBox)
        Me.ConfirmPasswordTextBox.Name = "DataBaseNameText"
        Me.ConfirmPasswordTextBox.SetBounds(8, 580, 190, 24)
        Me.Controls.Add(Me.ConfirmPasswordTextBox)
        Me.ActionButtonNine.Name = "DataBaseName"
        Me.ActionButtonNine.SetBounds(8, 606, 190, 24)
        Me.ActionButtonNine.Text = "DataBaseName"
        Me.Controls.Add(Me.ActionButtonNine)
        Me.ActionButtonTen.Name = "CashEnabledButt"
        Me.ActionButtonTen.SetBounds(8, 632, 190, 24)
        Me.ActionButtonTen.Text = "CashEnabledButt"
        Me.Controls.Add(Me.ActionButtonTen)
        Me.NumberBoxFive.Name = "LastStandByTimeIntervalVal"
        Me.NumberBoxFive.SetBounds(8, 658, 100, 24)
        Me.NumberBoxFive.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxFive)
        Me.NumberBoxSix.Name = "StandByTimeIntervalVal"
        Me.NumberBoxSix.SetBounds(8, 684, 100, 24)
        Me.NumberBoxSix.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxSix)
        Me.ActionButtonEleven.Name = "StandByTimeIntervalButt"
        Me.ActionButtonEleven.SetBounds(8, 710, 190, 24)
        Me.ActionButtonEleven.Text = "StandByTimeIntervalButt"
        Me.Controls.Add(Me.ActionButtonEleven)
        Me.ActionButtonTwelve.Name = "PrinterIPButt"
        Me.ActionButtonTwelve.SetBounds(208, 8, 190, 24)
        Me.ActionButtonTwelve.Text = "PrinterIPButt"
        Me.Controls.Add(Me.ActionButtonTwelve)
        Me.InputTextBoxTwelve.Name = "LastPrinterIPVal"
        Me.InputTextBoxTwelve.SetBounds(208, 34, 190, 24)
        Me.Controls.Add(Me.InputTextBoxTwelve)
        Me.InputTextBoxThirteen.Name = "PrinterIPVal"
        Me.InputTextBoxThirteen.SetBounds(208, 60, 190, 24)
        Me.Controls.Add(Me.InputTextBoxThirteen)
        Me.NumberBoxSeven.Name = "LastSecurityLevelVal"
        Me.NumberBoxSeven.SetBounds(208, 86, 100, 24)
        Me.NumberBoxSeven.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxSeven)
        Me.NumberBoxEight.Name = "SecurityLevelVal"
        Me.NumberBoxEight.SetBounds(208, 112, 100, 24)
        Me.NumberBoxEight.Maximum = 65535
        Me.Controls.Add(Me.NumberBoxEight)
        Me.ActionButtonThirteen.Name = "SecurityLevel"
        Me.ActionButtonThirteen.SetBounds(208, 138, 190, 24)
        Me.ActionButtonThirteen.Text = "SecurityLevel"
        Me.Controls.Add(Me.ActionButtonThirteen)
        Me.InputTextBoxFourteen.Name = "LastPrinterNameVal"
        Me.InputTextBoxFourteen.SetBounds(208, 164, 190, 24)
        Me.Controls.Add(Me.InputTextBoxFourteen)
        Me.InputTextBoxFifteen.Name = "PrinterNameVal"
        Me.InputTextBoxFifteen.SetBounds(208, 190, 190, 24)
        Me.Controls.Add(Me.InputTextBoxFifteen)
        Me.ActionButtonFourteen.Name = "PrinterNameButt"
        Me.ActionButtonFourteen.SetBounds(208, 216, 190, 24)
        Me.ActionButtonFourteen.Text = "PrinterNameButt"
        Me.Controls.Add(Me.ActionButtonFourteen)
        Me.ActionButtonFifteen.Name = "ElsePrintButt"
        Me.ActionButtonFifteen.SetBounds(208, 242, 190, 24)
        Me.ActionButtonFifteen.Text = "ElsePrintButt"
        Me.Controls.Add(Me.ActionButtonFifteen)
        Me.PanelOne.Name = "Panel1"
        Me.PanelOne.SetBounds(208, 268, 190, 24)
        Me.Controls.Add(Me.PanelOne)
        Me.ActionButtonSixteen.Name = "FastPrint"
        Me.ActionButtonSixteen.SetBounds(208, 294, 190, 24)
        Me.ActionButtonSixteen.Text = "FastPrint"
        Me.Controls.Add(Me.ActionButtonSixteen)
        Me.ActionButton1.Name = "UserButt"
        Me.ActionButton1.SetBounds(208, 320, 190, 24)
        Me.ActionButton1.Text = "UserButt"
        Me.Controls.Add(Me.ActionButton1)
        Me.ValueTextBox1.Name = "LastLastUpdateVal"
        Me.ValueTextBox1.SetBounds(208, 346, 190, 24)
        Me.Controls.Add(Me.ValueTextBox1)
        Me.KeyInputTextBox1.Name = "LastUpdateVal"
        Me.KeyInputTextBox1.SetBounds(208, 372, 190, 24)
        Me.Controls.Add(Me.KeyInputTextBox1)
        Me.ActionButton2.Name = "LastUpdateButt"
        Me.ActionButton2.SetBounds(208, 398, 190, 24)
        Me.ActionButton2.Text = "LastUpdateButt"
        Me.Controls.Add(Me.ActionButton2)
        Me.ActionButton3.Name = "Touch"
        Me.ActionButton3.SetBounds(208, 424, 190, 24)
        Me.ActionButton3.Text = "Touch"
        Me.Controls.Add(Me.ActionButton3)
        Me.ValueTextBox2.Name = "LastPOSIPVal"
        Me.ValueTextBox2.SetBounds(208, 450, 190, 24)
        Me.Controls.Add(Me.ValueTextBox2)
        Me.BackupPathTextBox.Name = "POSIPVal"
        Me.BackupPathTextBox.SetBounds(208, 476, 190, 24)
        Me.Controls.Add(Me.BackupPathTextBox)
        Me.ActionButton4.Name = "POSIPButt"
        Me.ActionButton4.SetBounds(208, 502, 190, 24)
        Me.ActionButton4.Text = "POSIPButt"
        Me.Controls.Add(Me.ActionButton4)
        Me.CheckOption1.Name = "WebCamVal"
        Me.CheckOption1.SetBounds(208, 528, 190, 24)
        Me.CheckOption1.Text = "WebCamVal"
        Me.Controls.Add(Me.CheckOption1)
        Me.ActionButton5.Name = "WebCamButt"
        Me.ActionButton5.SetBounds(208, 554, 190, 24)
        Me.ActionButton5.Text = "WebCamButt"
        Me.Controls.Add(Me.ActionButton5)
        Me.CheckOption2.Name = "LastWebCamVal"
        Me.CheckOption2.SetBounds(208, 580, 190, 24)
        Me.CheckOption2.Text = "LastWebCamVal"
        Me.Controls.Add(Me.CheckOption2)
        Me.CheckOption3.Name = "LastSMSVal"
        Me.CheckOption3.SetBounds(208, 606, 190, 24)
        Me.CheckOption3.Text = "LastSMSVal"
        Me.Controls.Add(Me.CheckOption3)
        Me.ActionButton6.Name = "SMSButt"
        Me.ActionButton6.SetBounds(208, 632, 190, 24)
        Me.ActionButton6.Text = "SMSButt"
        Me.Controls.Add(Me.ActionButton6)
        Me.CheckOption4.Name = "SMSVal"
        Me.CheckOption4.SetBounds(208, 658, 190, 24)
        Me.CheckOption4.Text = "SMSVal"
        Me.Controls.Add(Me.CheckOption4)
        Me.CheckOption5.Name = "LastTouchVal"
        Me.CheckOption5.SetBounds(208, 684, 190, 24)
        Me.CheckOption5.Text = "LastTouchVal"
        Me.Controls.Add(Me.CheckOption5)
        Me.CheckOption6.Name = "TouchVal"
        Me.CheckOption6.SetBounds(208, 710, 190, 24)
        Me.CheckOption6.Text = "TouchVal"
        Me.Controls.Add(Me.CheckOption6)
        Me.CheckOption7.Name = "LastFastPrintVal"
        Me.CheckOption7.SetBounds(408, 8, 190, 24)
        Me.CheckOption7.Text = "LastFastPrintVal"
        Me.Controls.Add(Me.CheckOption7)
        Me.CheckOption8.Name = "FastPrintVal"
        Me.CheckOption8.SetBounds(408, 34, 190, 24)
        Me.CheckOption8.Text = "FastPrintVal"
        Me.Controls.Add(Me.CheckOption8)
        Me.ActionButton7.Name = "POSEnabledButt"
        Me.ActionButton7.SetBounds(408, 60, 190, 24)
        Me.ActionButton7.Text = "POSEnabledButt"
        Me.Controls.Add(Me.ActionButton7)
        Me.ActionButton8.Name = "DisplayTypeButt"
        Me.ActionButton8.SetBounds(408, 86, 190, 24)
        Me.ActionButton8.Text = "DisplayTypeButt"
        Me.Controls.Add(Me.ActionButton8)
        Me.ChoiceBox1.Name = "DisplayTypeVal"
        Me.ChoiceBox1.SetBounds(408, 112, 190, 24)
        Me.ChoiceBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox1)
        Me.ChoiceBox2.Name = "LastDisplayTypeVal"
        Me.ChoiceBox2.SetBounds(408, 138, 190, 24)
        Me.ChoiceBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox2)
        Me.CheckOption9.Name = "LastElsePrintVal"
        Me.CheckOption9.SetBounds(408, 164, 190, 24)
        Me.CheckOption9.Text = "LastElsePrintVal"
        Me.Controls.Add(Me.CheckOption9)
        Me.CheckOption10.Name = "ElsePrintVal"
        Me.CheckOption10.SetBounds(408, 190, 190, 24)
        Me.CheckOption10.Text = "ElsePrintVal"
        Me.Controls.Add(Me.CheckOption10)
        Me.ChoiceBox3.Name = "LastPriceUnitVal"
        Me.ChoiceBox3.SetBounds(408, 216, 190, 24)
        Me.ChoiceBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox3)
        Me.ChoiceBox4.Name = "PriceUnitVal"
        Me.ChoiceBox4.SetBounds(408, 242, 190, 24)
        Me.ChoiceBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox4)
        Me.ActionButton9.Name = "PriceUnitButt"
        Me.ActionButton9.SetBounds(408, 268, 190, 24)
        Me.ActionButton9.Text = "PriceUnitButt"
        Me.Controls.Add(Me.ActionButton9)
        Me.CheckOption11.Name = "LastImageNecessaryVal"
        Me.CheckOption11.SetBounds(408, 294, 190, 24)
        Me.CheckOption11.Text = "LastImageNecessaryVal"
        Me.Controls.Add(Me.CheckOption11)
        Me.ActionButton102.Name = "ImageNecessaryButt"
        Me.ActionButton102.SetBounds(408, 320, 190, 24)
        Me.ActionButton102.Text = "ImageNecessaryButt"
        Me.Controls.Add(Me.ActionButton102)
        Me.CheckOption12.Name = "ImageNecessaryVal"
        Me.CheckOption12.SetBounds(408, 346, 190, 24)
        Me.CheckOption12.Text = "ImageNecessaryVal"
        Me.Controls.Add(Me.CheckOption12)
        Me.ChoiceBox5.Name = "LastPrintTypeVal"
        Me.ChoiceBox5.SetBounds(408, 372, 190, 24)
        Me.ChoiceBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox5)
        Me.ChoiceBox6.Name = "PrintTypeVal"
        Me.ChoiceBox6.SetBounds(408, 398, 190, 24)
        Me.ChoiceBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox6)
        Me.ActionButton112.Name = "PrintTypeButt"
        Me.ActionButton112.SetBounds(408, 424, 190, 24)
        Me.ActionButton112.Text = "PrintTypeButt"
        Me.Controls.Add(Me.ActionButton112)
        Me.CheckOption13.Name = "LastPhoneVal"
        Me.CheckOption13.SetBounds(408, 450, 190, 24)
        Me.CheckOption13.Text = "LastPhoneVal"
        Me.Controls.Add(Me.CheckOption13)
        Me.CheckOption14.Name = "PhoneVal"
        Me.CheckOption14.SetBounds(408, 476, 190, 24)
        Me.CheckOption14.Text = "PhoneVal"
        Me.Controls.Add(Me.CheckOption14)
        Me.ActionButton12.Name = "PhoneButt"
        Me.ActionButton12.SetBounds(408, 502, 190, 24)
        Me.ActionButton12.Text = "PhoneButt"
        Me.Controls.Add(Me.ActionButton12)
        Me.CheckOption15.Name = "LastTestStatusVal"
        Me.CheckOption15.SetBounds(408, 528, 190, 24)
        Me.CheckOption15.Text = "LastTestStatusVal"
        Me.Controls.Add(Me.CheckOption15)
        Me.CheckOption16.Name = "TestStatusVal"
        Me.CheckOption16.SetBounds(408, 554, 190, 24)
        Me.CheckOption16.Text = "TestStatusVal"
        Me.Controls.Add(Me.CheckOption16)
        Me.ActionButton13.Name = "TestStatusButt"
        Me.ActionButton13.SetBounds(408, 580, 190, 24)
        Me.ActionButton13.Text = "TestStatusButt"
        Me.Controls.Add(Me.ActionButton13)
        Me.CheckOption17.Name = "LastKioskPrintVal"
        Me.CheckOption17.SetBounds(408, 606, 190, 24)
        Me.CheckOption17.Text = "LastKioskPrintVal"
        Me.Controls.Add(Me.CheckOption17)
        Me.CheckOption18.Name = "KioskPrintVal"
        Me.CheckOption18.SetBounds(408, 632, 190, 24)
        Me.CheckOption18.Text = "KioskPrintVal"
        Me.Controls.Add(Me.CheckOption18)
        Me.ActionButton14.Name = "KioskPrintButt"
        Me.ActionButton14.SetBounds(408, 658, 190, 24)
        Me.ActionButton14.Text = "KioskPrintButt"
        Me.Controls.Add(Me.ActionButton14)
        Me.ActionButton152.Name = "LanguageButt"
        Me.ActionButton152.SetBounds(408, 684, 190, 24)
        Me.ActionButton152.Text = "LanguageButt"
        Me.Controls.Add(Me.ActionButton152)
        Me.CheckOption19.Name = "LastLanguageVal"
        Me.CheckOption19.SetBounds(408, 710, 190, 24)
        Me.CheckOption19.Text = "LastLanguageVal"
        Me.Controls.Add(Me.CheckOption19)
        Me.CheckOption20.Name = "LanguageVal"
        Me.CheckOption20.SetBounds(608, 8, 190, 24)
        Me.CheckOption20.Text = "LanguageVal"
        Me.Controls.Add(Me.CheckOption20)
        Me.ChoiceBox7.Name = "LastBarcodeOrGoodIDVal"
        Me.ChoiceBox7.SetBounds(608, 34, 190, 24)
        Me.ChoiceBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox7)
        Me.ChoiceBox8.Name = "BarcodeOrGoodIDVal"
        Me.ChoiceBox8.SetBounds(608, 60, 190, 24)
        Me.ChoiceBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ChoiceBox8)
        Me.ActionButton01.Name = "BarcodeOrGoodIDButt"
        Me.ActionButton01.SetBounds(608, 86, 190, 24)
        Me.ActionButton01.Text = "BarcodeOrGoodIDButt"
        Me.Controls.Add(Me.ActionButton01)
        Me.NumericInput01.Name = "LastStoreIDVal"
        Me.NumericInput01.SetBounds(608, 112, 100, 24)
        Me.NumericInput01.Maximum = 65535
        Me.Controls.Add(Me.NumericInput01)
        Me.NumericInput02.Name = "StoreIDVal"
        Me.NumericInput02.SetBounds(608, 138, 100, 24)
        Me.NumericInput02.Maximum = 65535
        Me.Controls.Add(Me.NumericInput02)
        Me.ActionButton02.Name = "StoreIDButt"
        Me.ActionButton02.SetBounds(608, 164, 190, 24)
        Me.ActionButton02.Text = "StoreIDButt"
        Me.Controls.Add(Me.ActionButton02)
        Me.OptionCheckBox01.Name = "LastMelliCodeVal"
        Me.OptionCheckBox01.SetBounds(608, 190, 190, 24)
        Me.OptionCheckBox01.Text = "LastMelliCodeVal"
        Me.Controls.Add(Me.OptionCheckBox01)
        Me.OptionCheckBox02.Name = "MelliCodeVal"
        Me.OptionCheckBox02.SetBounds(608, 216, 190, 24)
        Me.OptionCheckBox02.Text = "MelliCodeVal"
        Me.Controls.Add(Me.OptionCheckBox02)
        Me.ActionButton03.Name = "MelliCodeButt"
        Me.ActionButton03.SetBounds(608, 242, 190, 24)
        Me.ActionButton03.Text = "MelliCodeButt"
        Me.Controls.Add(Me.ActionButton03)
        Me.OptionCheckBox03.Name = "LastBonEnabledVal"
        Me.OptionCheckBox03.SetBounds(608, 268, 190, 24)
        Me.OptionCheckBox03.Text = "LastBonEnabledVal"
        Me.Controls.Add(Me.OptionCheckBox03)
        Me.OptionCheckBox04.Name = "BonEnabledVal"
        Me.OptionCheckBox04.SetBounds(608, 294, 190, 24)
        Me.OptionCheckBox04.Text = "BonEnabledVal"
        Me.Controls.Add(Me.OptionCheckBox04)
        Me.ActionButton04.Name = "BonEnabledButt"
        Me.ActionButton04.SetBounds(608, 320, 190, 24)
        Me.ActionButton04.Text = "BonEnabledButt"
        Me.Controls.Add(Me.ActionButton04)
        Me.OptionCheckBox05.Name = "LastCreditEnabledVal"
        Me.OptionCheckBox05.SetBounds(608, 346, 190, 24)
        Me.OptionCheckBox05.Text = "LastCreditEnabledVal"
        Me.Controls.Add(Me.OptionCheckBox05)
        Me.OptionCheckBox06.Name = "CreditEnabledVal"
        Me.OptionCheckBox06.SetBounds(608, 372, 190, 24)
        Me.OptionCheckBox06.Text = "CreditEnabledVal"
        Me.Controls.Add(Me.OptionCheckBox06)
        Me.ActionButton05.Name = "CreditEnabledButt"
        Me.ActionButton05.SetBounds(608, 398, 190, 24)
        Me.ActionButton05.Text = "CreditEnabledButt"
        Me.Controls.Add(Me.ActionButton05)
        Me.ActionButton06.Name = "PartnerComButt"
        Me.ActionButton06.SetBounds(608, 424, 190, 24)
        Me.ActionButton06.Text = "PartnerComButt"
        Me.Controls.Add(Me.ActionButton06)
        Me.AutoConnectCheckBox.Name = "LastAmountCheckingVal"
        Me.AutoConnectCheckBox.SetBounds(608, 450, 190, 24)
        Me.AutoConnectCheckBox.Text = "LastAmountCheckingVal"
        Me.Controls.Add(Me.AutoConnectCheckBox)
        Me.EncryptCheckBox.Name = "AmountCheckingVal"
        Me.EncryptCheckBox.SetBounds(608, 476, 190, 24)
        Me.EncryptCheckBox.Text = "AmountCheckingVal"
        Me.Controls.Add(Me.EncryptCheckBox)
        Me.ActionButton07.Name = "AmountCheckingButt"
        Me.ActionButton07.SetBounds(608, 502, 190, 24)
        Me.ActionButton07.Text = "AmountCheckingButt"
        Me.Controls.Add(Me.ActionButton07)
        Me.OptionCheckBox09.Name = "LastGetGuestNumberVal"
        Me.OptionCheckBox09.SetBounds(608, 528, 190, 24)
        Me.OptionCheckBox09.Text = "LastGetGuestNumberVal"
        Me.Controls.Add(Me.OptionCheckBox09)
        Me.LogCheckBox.Name = "GetGuestNumberVal"
        Me.LogCheckBox.SetBounds(608, 554, 190, 24)
        Me.LogCheckBox.Text = "GetGuestNumberVal"
        Me.Controls.Add(Me.LogCheckBox)
        Me.ActionButton08.Name = "GetGuestNumberButt"
        Me.ActionButton08.SetBounds(608, 580, 190, 24)
        Me.ActionButton08.Text = "GetGuestNumberButt"
        Me.Controls.Add(Me.ActionButton08)
        Me.OptionCheckBox112.Name = "LastExibitionModeVal"
        Me.OptionCheckBox112.SetBounds(608, 606, 190, 24)
        Me.OptionCheckBox112.Text = "LastExibitionModeVal"
        Me.Controls.Add(Me.OptionCheckBox112)
        Me.OptionCheckBox12.Name = "ExibitionModeVal"
        Me.OptionCheckBox12.SetBounds(608, 632, 190, 24)
        Me.OptionCheckBox12.Text = "ExibitionModeVal"
        Me.Controls.Add(Me.OptionCheckBox12)
        Me.ActionButton09.Name = "ExibitionModeButt"
        Me.ActionButton09.SetBounds(608, 658, 190, 24)
        Me.ActionButton09.Text = "ExibitionModeButt"
        Me.Controls.Add(Me.ActionButton09)
        Me.SelectionComboBox01.Name = "LastWeightModeVal"
        Me.SelectionComboBox01.SetBounds(608, 684, 190, 24)
        Me.SelectionComboBox01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.SelectionComboBox01)
        Me.SelectionComboBox02.Name = "WeightModeVal"
        Me.SelectionComboBox02.SetBounds(608, 710, 190, 24)
        Me.SelectionComboBox02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.SelectionComboBox02)
        Me.ActionButton10.Name = "WeightModeButt"
        Me.ActionButton10.SetBounds(808, 8, 190, 24)
        Me.ActionButton10.Text = "WeightModeButt"
        Me.Controls.Add(Me.ActionButton10)
        Me.ImportComboBox.Name = "LastCashEnabledVal"
        Me.ImportComboBox.SetBounds(808, 34, 190, 24)
        Me.ImportComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ImportComboBox)
        Me.ExportComboBox.Name = "CashEnabledVal"
        Me.ExportComboBox.SetBounds(808, 60, 190, 24)
        Me.ExportComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ExportComboBox)
        Me.SelectionComboBox05.Name = "LastPOSEnabledVal"
        Me.SelectionComboBox05.SetBounds(808, 86, 190, 24)
        Me.SelectionComboBox05.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.SelectionComboBox05)
        Me.SelectionComboBox06.Name = "POSEnabledVal"
        Me.SelectionComboBox06.SetBounds(808, 112, 190, 24)
        Me.SelectionComboBox06.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.SelectionComboBox06)
        Me.OptionCheckBox132.Name = "LastGetTableNumberVal"
        Me.OptionCheckBox132.SetBounds(808, 138, 190, 24)
        Me.OptionCheckBox132.Text = "LastGetTableNumberVal"
        Me.Controls.Add(Me.OptionCheckBox132)
        Me.OptionCheckBox142.Name = "GetTableNumberVal"
        Me.OptionCheckBox142.SetBounds(808, 164, 190, 24)
        Me.OptionCheckBox142.Text = "GetTableNumberVal"
        Me.Controls.Add(Me.OptionCheckBox142)
        Me.ActionButton11.Name = "GetTableNumberButt"
        Me.ActionButton11.SetBounds(808, 190, 190, 24)
        Me.ActionButton11.Text = "GetTableNumberButt"
        Me.Controls.Add(Me.ActionButton11)
        Me.LegacyComboBox.Name = "LastPartnerComVal"
        Me.LegacyComboBox.SetBounds(808, 216, 190, 24)
        Me.LegacyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.LegacyComboBox)
        Me.LegacyFormatComboBox.Name = "PartnerComVal"
        Me.LegacyFormatComboBox.SetBounds(808, 242, 190, 24)
        Me.LegacyFormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.LegacyFormatComboBox)
        Me.ActionButton122.Name = "ExecuteButt"
        Me.ActionButton122.SetBounds(808, 268, 190, 24)
        Me.ActionButton122.Text = "ExecuteButt"
        Me.Controls.Add(Me.ActionButton122)
        Me.OptionCheckBox15.Name = "LastGetLogVal"
        Me.OptionCheckBox15.SetBounds(808, 294, 190, 24)
        Me.OptionCheckBox15.Text = "LastGetLogVal"
        Me.Controls.Add(Me.OptionCheckBox15)
        Me.OptionCheckBox162.Name = "GetLogVal"
        Me.OptionCheckBox162.SetBounds(808, 320, 190, 24)
        Me.OptionCheckBox162.Text = "GetLogVal"
        Me.Controls.Add(Me.OptionCheckBox162)
        Me.ActionButton132.Name = "GetLogButt"
        Me.ActionButton132.SetBounds(808, 346, 190, 24)
        Me.ActionButton132.Text = "GetLogButt"
        Me.Controls.Add(Me.ActionButton132)
        Me.OptionCheckBox172.Name = "LastPOSTestVal"
        Me.OptionCheckBox172.SetBounds(808, 372, 190, 24)
        Me.OptionCheckBox172.Text = "LastPOSTestVal"
        Me.Controls.Add(Me.OptionCheckBox172)
        Me.OptionCheckBox18.Name = "POSTestVal"
        Me.OptionCheckBox18.SetBounds(808, 398, 190, 24)
        Me.OptionCheckBox18.Text = "POSTestVal"
        Me.Controls.Add(Me.OptionCheckBox18)
        Me.ActionButton142.Name = "POSTestButt"
        Me.ActionButton142.SetBounds(808, 424, 190, 24)
        Me.ActionButton142.Text = "POSTestButt"
        Me.Controls.Add(Me.ActionButton142)
        Me.ActionButton15.Name = "CreateDBButt"
        Me.ActionButton15.SetBounds(808, 450, 190, 24)
        Me.ActionButton15.Text = "CreateDBButt"
        Me.Controls.Add(Me.ActionButton15)
        Me.BackupCheckBox.Name = "LastTrailVal"
        Me.BackupCheckBox.SetBounds(808, 476, 190, 24)
        Me.BackupCheckBox.Text = "LastTrailVal"
        Me.Controls.Add(Me.BackupCheckBox)
        Me.CompressCheckBox.Name = "TrailVal"
        Me.CompressCheckBox.SetBounds(808, 502, 190, 24)
        Me.CompressCheckBox.Text = "TrailVal"
        Me.Controls.Add(Me.CompressCheckBox)
        Me.ActionButton16.Name = "TrailButt"
        Me.ActionButton16.SetBounds(808, 528, 190, 24)
        Me.ActionButton16.Text = "TrailButt"
        Me.Controls.Add(Me.ActionButton16)
        Me.ActionButton17.Name = "SetStartValButt"
        Me.ActionButton17.SetBounds(808, 554, 190, 24)
        Me.ActionButton17.Text = "SetStartValButt"
        Me.Controls.Add(Me.ActionButton17)
        Me.IncludeDataCheckBox.Name = "CBStore"
        Me.IncludeDataCheckBox.SetBounds(808, 580, 190, 24)
        Me.IncludeDataCheckBox.Text = "CBStore"
        Me.Controls.Add(Me.IncludeDataCheckBox)
        Me.IncludeSchemaCheckBox.Name = "CBAccounting"
        Me.IncludeSchemaCheckBox.SetBounds(808, 606, 190, 24)
        Me.IncludeSchemaCheckBox.Text = "CBAccounting"
        Me.Controls.Add(Me.IncludeSchemaCheckBox)
        Me.OptionCheckBox3.Name = "CBKiosk"
        Me.OptionCheckBox3.SetBounds(808, 632, 190, 24)
        Me.OptionCheckBox3.Text = "CBKiosk"
        Me.Controls.Add(Me.OptionCheckBox3)
        Me.OptionCheckBox4.Name = "CBGift"
        Me.OptionCheckBox4.SetBounds(808, 658, 190, 24)
        Me.OptionCheckBox4.Text = "CBGift"
        Me.Controls.Add(Me.OptionCheckBox4)
        Me.OptionCheckBox5.Name = "CBPackage"
        Me.OptionCheckBox5.SetBounds(808, 684, 190, 24)
        Me.OptionCheckBox5.Text = "CBPackage"
        Me.Controls.Add(Me.OptionCheckBox5)
        Me.OptionCheckBox6.Name = "CBScoop"
        Me.OptionCheckBox6.SetBounds(808, 710, 190, 24)
        Me.OptionCheckBox6.Text = "CBScoop"
        Me.Controls.Add(Me.OptionCheckBox6)
        Me.OptionCheckBox7.Name = "CBPacking"
        Me.OptionCheckBox7.SetBounds(1008, 8, 190, 24)
        Me.OptionCheckBox7.Text = "CBPacking"
        Me.Controls.Add(Me.OptionCheckBox7)
        Me.OptionCheckBox8.Name = "CBIngredient"
        Me.OptionCheckBox8.SetBounds(1008, 34, 190, 24)
        Me.OptionCheckBox8.Text = "CBIngredient"
        Me.Controls.Add(Me.OptionCheckBox8)
        Me.OptionCheckBox9.Name = "CBBespoken"
        Me.OptionCheckBox9.SetBounds(1008, 60, 190, 24)
        Me.OptionCheckBox9.Text = "CBBespoken"
        Me.Controls.Add(Me.OptionCheckBox9)
        Me.OptionCheckBox10.Name = "CBTablet"
        Me.OptionCheckBox10.SetBounds(1008, 86, 190, 24)
        Me.OptionCheckBox10.Text = "CBTablet"
        Me.Controls.Add(Me.OptionCheckBox10)
        Me.OptionCheckBox11.Name = "CBGood"
        Me.OptionCheckBox11.SetBounds(1008, 112, 190, 24)
        Me.OptionCheckBox11.Text = "CBGood"
        Me.Controls.Add(Me.OptionCheckBox11)
        Me.OptionCheckBox122.Name = "CBOrdering"
        Me.OptionCheckBox122.SetBounds(1008, 138, 190, 24)
        Me.OptionCheckBox122.Text = "CBOrdering"
        Me.Controls.Add(Me.OptionCheckBox122)
        Me.OptionCheckBox13.Name = "LastNewVerificationVal"
        Me.OptionCheckBox13.SetBounds(1008, 164, 190, 24)
        Me.OptionCheckBox13.Text = "LastNewVerificationVal"
        Me.Controls.Add(Me.OptionCheckBox13)
        Me.OptionCheckBox14.Name = "NewVerificationVal"
        Me.OptionCheckBox14.SetBounds(1008, 190, 190, 24)
        Me.OptionCheckBox14.Text = "NewVerificationVal"
        Me.Controls.Add(Me.OptionCheckBox14)
        Me.ActionButton.Name = "NewVerificationButt"
        Me.ActionButton.SetBounds(1008, 216, 190, 24)
        Me.ActionButton.Text = "NewVerificationButt"
        Me.Controls.Add(Me.ActionButton)
        Me.DropExistingCheckBox.Name = "CBPayroll"
        Me.DropExistingCheckBox.SetBounds(1008, 242, 190, 24)
        Me.DropExistingCheckBox.Text = "CBPayroll"
        Me.Controls.Add(Me.DropExistingCheckBox)
        Me.OptionCheckBox16.Name = "CBCustomerCourier"
        Me.OptionCheckBox16.SetBounds(1008, 268, 190, 24)
        Me.OptionCheckBox16.Text = "CBCustomerCourier"
        Me.Controls.Add(Me.OptionCheckBox16)
        Me.OptionCheckBox17.Name = "CBSaloonTablePager"
        Me.OptionCheckBox17.SetBounds(1008, 294, 190, 24)
        Me.OptionCheckBox17.Text = "CBSaloonTablePager"
        Me.Controls.Add(Me.OptionCheckBox17)
        Me.OptionCheckBox182.Name = "CBSMS"
        Me.OptionCheckBox182.SetBounds(1008, 320, 190, 24)
        Me.OptionCheckBox182.Text = "CBSMS"
        Me.Controls.Add(Me.OptionCheckBox182)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1010, 740)
        Me.Name = "ChangeAppset1"
        Me.Text = "ChangeAppset"
        Me.ResumeLayout(False)
    End Sub
End Class
