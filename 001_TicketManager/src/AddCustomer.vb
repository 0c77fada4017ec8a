' Holds the fields of a Windows Forms dialog for entering a customer. It has text boxes for names,
' phones, address, identity and insurance numbers, check boxes for family details, month and day
' combo boxes for dates, and numeric spinners for discount, age and validity time. A grid holds
' extra phone numbers. Public fields let calling code pass in or read back an owner name, extra
' phone text and a customer code. The constructor builds the controls through InitializeComponent,
' and Dispose releases the component container before the base form tears itself down.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddCustomer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so reading it before any assignment gives ""
    ''' and not a null reference.
    ''' </summary>
    Public OwnerName As String = ""
    ''' <summary>
    ''' Has no initializer, so it is Nothing until some code assigns it.
    ''' </summary>
    Public ElseTels As String
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Public CustomerCode As Integer

    Private _hostProcess As Process

    ''' <summary>
    ''' InitializeComponent runs first so the WithEvents control fields are created before the
    ''' constructor returns and callers use the form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are disposed only when disposing is True, which means an explicit
            ' Dispose call. The check against Nothing covers a form whose container was never
            ' created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is still disposed even if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents SaveButt As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FullNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents PhoneTxt As System.Windows.Forms.TextBox
    Friend WithEvents MobileTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AddressTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DGVTels As System.Windows.Forms.DataGridView
    Friend WithEvents NationalIDTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CustomerCodeTxt As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A NumericUpDown exposes its Value as a Decimal, held between its Minimum and Maximum.
    ''' </summary>
    Friend WithEvents DiscountPer As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DescriptionTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CBMarried As System.Windows.Forms.CheckBox
    Friend WithEvents CBSex As System.Windows.Forms.CheckBox
    Friend WithEvents CBInfant As System.Windows.Forms.CheckBox
    Friend WithEvents CBChild As System.Windows.Forms.CheckBox
    Friend WithEvents CharacterTypeTxt As System.Windows.Forms.TextBox
    Friend WithEvents CulturalBrigadeTxt As System.Windows.Forms.TextBox
    Friend WithEvents EconomicBrigadeTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Dates are entered as separate month and day pickers, so these controls hold no year.
    ''' </summary>
    Friend WithEvents CBBirthdateMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CBMarriedDateMonth As System.Windows.Forms.ComboBox
    Friend WithEvents CBBirthdateDay As System.Windows.Forms.ComboBox
    Friend WithEvents CBMarriedDateDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents NUDAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents PostalCodeTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' These are a text column and a button column typed for a DataGridView.
    ''' </summary>
    Friend WithEvents TelNumberCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DelCol As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Txt_SSN As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Txt_SSN_SN As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Txt_BirthCertificateIssuePlace As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents FatherNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Txt_InsuranceCode As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Panel_Des As System.Windows.Forms.Panel
    Friend WithEvents Txt_Email As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CBCustomerCategoryID As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NUDValidityTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtPurchaseCeiling As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
