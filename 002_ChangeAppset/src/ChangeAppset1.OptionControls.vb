Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses, and assigning a new
    ''' control to one of these fields moves those handlers from the old instance to the new one.
    ''' Friend makes every control reachable from any code in this assembly, so renaming or removing
    ''' a field can break callers outside this class as well as any Handles clause that names it.
    ''' </summary>
    Friend WithEvents ActionButton01 As System.Windows.Forms.Button
    ''' <summary>
    ''' Each NumericUpDown exposes Value as a Decimal that the control keeps between its Minimum and
    ''' Maximum, so code that needs a whole number must convert it explicitly.
    ''' </summary>
    Friend WithEvents NumericInput01 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericInput02 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ActionButton02 As System.Windows.Forms.Button
    ''' <summary>
    ''' Each CheckBox raises CheckedChanged whenever Checked flips, including when code sets it.
    ''' Handlers bound through these fields therefore also run during programmatic updates.
    ''' </summary>
    Friend WithEvents OptionCheckBox01 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox02 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton03 As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox03 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox04 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton04 As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox05 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox06 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton05 As System.Windows.Forms.Button
    Friend WithEvents ActionButton06 As System.Windows.Forms.Button
    ''' <summary>
    ''' The order of these declarations has no effect on tab order, placement or visibility. Those
    ''' come from each control's own properties and from the order it is added to a container.
    ''' </summary>
    Friend WithEvents AutoConnectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EncryptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton07 As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox09 As System.Windows.Forms.CheckBox
    Friend WithEvents LogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton08 As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox112 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton09 As System.Windows.Forms.Button
    ''' <summary>
    ''' A ComboBox reports SelectedIndex as -1 and SelectedItem as Nothing when no item is chosen.
    ''' Readers of these fields must handle that empty case before casting the item.
    ''' </summary>
    Friend WithEvents SelectionComboBox01 As System.Windows.Forms.ComboBox
    Friend WithEvents SelectionComboBox02 As System.Windows.Forms.ComboBox
    Friend WithEvents ActionButton10 As System.Windows.Forms.Button
    ''' <summary>
    ''' Until a control instance is assigned, each field holds Nothing. Touching one earlier throws
    ''' a NullReferenceException, and no Handles-bound method fires for it.
    ''' </summary>
    Friend WithEvents ImportComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExportComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SelectionComboBox05 As System.Windows.Forms.ComboBox
    Friend WithEvents SelectionComboBox06 As System.Windows.Forms.ComboBox
    Friend WithEvents OptionCheckBox132 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox142 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton11 As System.Windows.Forms.Button
    Friend WithEvents LegacyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LegacyFormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ActionButton122 As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox162 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton132 As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox172 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton142 As System.Windows.Forms.Button
    ''' <summary>
    ''' A Button raises Click both for a user click and for PerformClick. A handler bound to one of
    ''' these fields can therefore be triggered from code as well.
    ''' </summary>
    Friend WithEvents ActionButton15 As System.Windows.Forms.Button
    Friend WithEvents BackupCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CompressCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton16 As System.Windows.Forms.Button
    ''' <summary>
    ''' A field here is needed only when code or a Handles clause must reach the control by name.
    ''' </summary>
    Friend WithEvents ActionButton17 As System.Windows.Forms.Button

End Class
