' Declares a Windows Forms window as a partial class whose controls are held as Friend WithEvents
' fields, so other parts of the same class can bind handlers with Handles clauses and code
' elsewhere in the assembly can read or set the controls. Many settings are represented by three
' fields: a Last-prefixed control, an unprefixed control of the same type, and a button. Besides
' the controls, it keeps two file dialogs, the Program Files path, a public LoginRoll reference, a
' selected path and a busy flag. Construction runs InitializeComponent, and Dispose releases the
' component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because each control field is declared WithEvents, assigning a new instance to it moves
    ''' every Handles-bound handler to the new object, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents PassButt As System.Windows.Forms.Button
    Friend WithEvents SQLServerComputerName As System.Windows.Forms.Button
    Friend WithEvents SQLServerInstanceName As System.Windows.Forms.Button
    Friend WithEvents SmillingPortButt As System.Windows.Forms.Button
    Friend WithEvents BoardPortButt As System.Windows.Forms.Button
    Friend WithEvents BrowsButt As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerUsernameText As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerPasswordText As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerComputerNameText As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerInstanceNameText As System.Windows.Forms.TextBox
    ''' <summary>
    ''' NumericUpDown keeps Value as a Decimal bounded by Minimum and Maximum (0 to 100 unless
    ''' changed). Setting a port such as 8080 throws unless Maximum has been raised, and the value
    ''' must be converted before use as an integer.
    ''' </summary>
    Friend WithEvents SmilingPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents BoardPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents ChangetomdbButt As System.Windows.Forms.Button
    Friend WithEvents ChangetoASIButt As System.Windows.Forms.Button
    ''' <summary>
    ''' Each Last-prefixed control pairs with the unprefixed control of the same name and type
    ''' declared beside it, for example LastBoardPortVal with BoardPortVal, so changing one
    ''' setting's control type means changing both.
    ''' </summary>
    Friend WithEvents LastBoardPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastSmilingPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastSQLServerInstanceNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerComputerNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerPasswordText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerUsernameText As System.Windows.Forms.TextBox
    Friend WithEvents LastDataBaseNameText As System.Windows.Forms.TextBox
    Friend WithEvents DataBaseNameText As System.Windows.Forms.TextBox
    Friend WithEvents DataBaseName As System.Windows.Forms.Button
    Friend WithEvents CashEnabledButt As System.Windows.Forms.Button
    Friend WithEvents LastStandByTimeIntervalVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StandByTimeIntervalVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StandByTimeIntervalButt As System.Windows.Forms.Button
    Friend WithEvents PrinterIPButt As System.Windows.Forms.Button
    Friend WithEvents LastPrinterIPVal As System.Windows.Forms.TextBox
    Friend WithEvents PrinterIPVal As System.Windows.Forms.TextBox
    Friend WithEvents LastSecurityLevelVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecurityLevelVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecurityLevel As System.Windows.Forms.Button
    Friend WithEvents LastPrinterNameVal As System.Windows.Forms.TextBox
    Friend WithEvents PrinterNameVal As System.Windows.Forms.TextBox
    Friend WithEvents PrinterNameButt As System.Windows.Forms.Button
    Friend WithEvents ElsePrintButt As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FastPrint As System.Windows.Forms.Button
    Friend WithEvents UserButt As System.Windows.Forms.Button
    ''' <summary>
    ''' The Last prefix is added literally, so the partner of LastUpdateVal is LastLastUpdateVal and
    ''' not a second LastUpdateVal.
    ''' </summary>
    Friend WithEvents LastLastUpdateVal As System.Windows.Forms.TextBox
    Friend WithEvents LastUpdateVal As System.Windows.Forms.TextBox
    Friend WithEvents LastUpdateButt As System.Windows.Forms.Button
    Friend WithEvents Touch As System.Windows.Forms.Button
    Friend WithEvents LastPOSIPVal As System.Windows.Forms.TextBox
    Friend WithEvents POSIPVal As System.Windows.Forms.TextBox
    Friend WithEvents POSIPButt As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckBox-based settings carry their value as the Boolean Checked property, so each pair
    ''' compares as True or False.
    ''' </summary>
    Friend WithEvents WebCamVal As System.Windows.Forms.CheckBox
    Friend WithEvents WebCamButt As System.Windows.Forms.Button
    Friend WithEvents LastWebCamVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastSMSVal As System.Windows.Forms.CheckBox
    Friend WithEvents SMSButt As System.Windows.Forms.Button
    Friend WithEvents SMSVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastTouchVal As System.Windows.Forms.CheckBox
    Friend WithEvents TouchVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastFastPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents FastPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents POSEnabledButt As System.Windows.Forms.Button
    Friend WithEvents DisplayTypeButt As System.Windows.Forms.Button
    ''' <summary>
    ''' ComboBox settings can be read through SelectedIndex, SelectedItem or Text. SelectedIndex is
    ''' -1 when nothing is chosen, so code reading it has to handle that case.
    ''' </summary>
    Friend WithEvents DisplayTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastDisplayTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastElsePrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents ElsePrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastPriceUnitVal As System.Windows.Forms.ComboBox
    Friend WithEvents PriceUnitVal As System.Windows.Forms.ComboBox
    Friend WithEvents PriceUnitButt As System.Windows.Forms.Button
    Friend WithEvents LastImageNecessaryVal As System.Windows.Forms.CheckBox
    Friend WithEvents ImageNecessaryButt As System.Windows.Forms.Button
    Friend WithEvents ImageNecessaryVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastPrintTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents PrintTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents PrintTypeButt As System.Windows.Forms.Button
    Friend WithEvents LastPhoneVal As System.Windows.Forms.CheckBox
    Friend WithEvents PhoneVal As System.Windows.Forms.CheckBox
    Friend WithEvents PhoneButt As System.Windows.Forms.Button
    Friend WithEvents LastTestStatusVal As System.Windows.Forms.CheckBox
    Friend WithEvents TestStatusVal As System.Windows.Forms.CheckBox
    Friend WithEvents TestStatusButt As System.Windows.Forms.Button
    Friend WithEvents LastKioskPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents KioskPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents KioskPrintButt As System.Windows.Forms.Button
    Friend WithEvents LanguageButt As System.Windows.Forms.Button
    Friend WithEvents LastLanguageVal As System.Windows.Forms.CheckBox
    Friend WithEvents LanguageVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastBarcodeOrGoodIDVal As System.Windows.Forms.ComboBox
    Friend WithEvents BarcodeOrGoodIDVal As System.Windows.Forms.ComboBox
    Friend WithEvents BarcodeOrGoodIDButt As System.Windows.Forms.Button
    Friend WithEvents LastStoreIDVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StoreIDVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StoreIDButt As System.Windows.Forms.Button
    Friend WithEvents LastMelliCodeVal As System.Windows.Forms.CheckBox
    Friend WithEvents MelliCodeVal As System.Windows.Forms.CheckBox
    Friend WithEvents MelliCodeButt As System.Windows.Forms.Button
    Friend WithEvents LastBonEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents BonEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents BonEnabledButt As System.Windows.Forms.Button
    Friend WithEvents LastCreditEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents CreditEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents CreditEnabledButt As System.Windows.Forms.Button
    Friend WithEvents PartnerComButt As System.Windows.Forms.Button
    Friend WithEvents LastAmountCheckingVal As System.Windows.Forms.CheckBox
    Friend WithEvents AmountCheckingVal As System.Windows.Forms.CheckBox
    Friend WithEvents AmountCheckingButt As System.Windows.Forms.Button
    Friend WithEvents LastGetGuestNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetGuestNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetGuestNumberButt As System.Windows.Forms.Button
    Friend WithEvents LastExibitionModeVal As System.Windows.Forms.CheckBox
    Friend WithEvents ExibitionModeVal As System.Windows.Forms.CheckBox
    Friend WithEvents ExibitionModeButt As System.Windows.Forms.Button
    Friend WithEvents LastWeightModeVal As System.Windows.Forms.ComboBox
    Friend WithEvents WeightModeVal As System.Windows.Forms.ComboBox
    Friend WithEvents WeightModeButt As System.Windows.Forms.Button
    Friend WithEvents LastCashEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents CashEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastPOSEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents POSEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastGetTableNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetTableNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetTableNumberButt As System.Windows.Forms.Button
    Friend WithEvents LastPartnerComVal As System.Windows.Forms.ComboBox
    Friend WithEvents PartnerComVal As System.Windows.Forms.ComboBox
    Friend WithEvents ExecuteButt As System.Windows.Forms.Button
    Friend WithEvents LastGetLogVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetLogVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetLogButt As System.Windows.Forms.Button
    Friend WithEvents LastPOSTestVal As System.Windows.Forms.CheckBox
    Friend WithEvents POSTestVal As System.Windows.Forms.CheckBox
    Friend WithEvents POSTestButt As System.Windows.Forms.Button
    Friend WithEvents CreateDBButt As System.Windows.Forms.Button
    Friend WithEvents LastTrailVal As System.Windows.Forms.CheckBox
    Friend WithEvents TrailVal As System.Windows.Forms.CheckBox
    Friend WithEvents TrailButt As System.Windows.Forms.Button
    Friend WithEvents SetStartValButt As System.Windows.Forms.Button
    ''' <summary>
    ''' These CB-prefixed check boxes, and the later CBPayroll through CBSMS, stand alone with no
    ''' Last partner or button. CBSMS is a separate control from SMSVal and LastSMSVal.
    ''' </summary>
    Friend WithEvents CBStore As System.Windows.Forms.CheckBox
    Friend WithEvents CBAccounting As System.Windows.Forms.CheckBox
    Friend WithEvents CBKiosk As System.Windows.Forms.CheckBox
    Friend WithEvents CBGift As System.Windows.Forms.CheckBox
    Friend WithEvents CBPackage As System.Windows.Forms.CheckBox
    Friend WithEvents CBScoop As System.Windows.Forms.CheckBox
    Friend WithEvents CBPacking As System.Windows.Forms.CheckBox
    Friend WithEvents CBIngredient As System.Windows.Forms.CheckBox
    Friend WithEvents CBBespoken As System.Windows.Forms.CheckBox
    Friend WithEvents CBTablet As System.Windows.Forms.CheckBox
    Friend WithEvents CBGood As System.Windows.Forms.CheckBox
    Friend WithEvents CBOrdering As System.Windows.Forms.CheckBox
    Friend WithEvents LastNewVerificationVal As System.Windows.Forms.CheckBox
    Friend WithEvents NewVerificationVal As System.Windows.Forms.CheckBox
    Friend WithEvents NewVerificationButt As System.Windows.Forms.Button
    Friend WithEvents CBPayroll As System.Windows.Forms.CheckBox
    Friend WithEvents CBCustomerCourier As System.Windows.Forms.CheckBox
    Friend WithEvents CBSaloonTablePager As System.Windows.Forms.CheckBox
    Friend WithEvents CBSMS As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Both dialogs are created by field initializers, which run before the constructor body calls
    ''' InitializeComponent, and they live as long as the form. Dispose below releases only
    ''' _components, so these dialogs are not disposed there.
    ''' </summary>
    Private _openFileDialog2 As New OpenFileDialog
    Private _openFileDialog As New OpenFileDialog
    ''' <summary>
    ''' Read once when the instance is created, so the path stays fixed for the form's lifetime.
    ''' </summary>
    Private _programFilesPath As String = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
    ''' <summary>
    ''' Public and left as Nothing by its declaration, so code that reads it must run after
    ''' something assigns it or must check for Nothing.
    ''' </summary>
    Public theLoginRoll As LoginRoll
    ''' <summary>
    ''' Starts as Nothing until assigned; calling a String member on it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _selectedPath As String
    ''' <summary>
    ''' Boolean fields default to False, so the form starts out not busy.
    ''' </summary>
    Private _isBusy As Boolean

    ''' <summary>
    ''' InitializeComponent runs first so the control fields exist before any other code touches
    ''' them; the field initializers above have already run by this point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing a component throws, so the
        ' form's own resources are still released.
        Try
            ' disposing is True only for an explicit Dispose call. On the finalizer path it is
            ' False and managed components are left alone because they may already have been
            ' finalized. The Nothing check covers a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag lets the base Form release its child controls and
            ' window handle on the matching path.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
