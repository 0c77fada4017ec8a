' Windows Forms form class, in its designer-generated half, which declares the form's controls as
' WithEvents fields and holds the form's private state. WithEvents lets handlers elsewhere in the
' class attach to those controls through Handles clauses. Dispose releases the designer's
' component container together with the form. The class also owns two System.Timers.Timer fields,
' one of them built with a two-second interval.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only when disposing is True, meaning an explicit Dispose
            ' call; during finalization other managed objects may already be collected and must
            ' not be touched.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its own resources even if
            ' disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning any WithEvents field detaches the Handles-bound handlers from the old object and
    ''' attaches them to the new one, so replacing a control keeps its events wired.
    ''' </summary>
    Friend WithEvents RequestDelTicketButt As System.Windows.Forms.Button
    Friend WithEvents TCashTxt As System.Windows.Forms.TextBox
    Friend WithEvents CashButt As System.Windows.Forms.Button
    Friend WithEvents LoadTicketButt As System.Windows.Forms.Button
    Friend WithEvents RePrintButt As System.Windows.Forms.Button
    Friend WithEvents TPriceTxt As System.Windows.Forms.TextBox
    Friend WithEvents SaveFactureButt As System.Windows.Forms.Button
    Friend WithEvents NUDNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CBCustomerCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RBIranian As System.Windows.Forms.RadioButton
    Friend WithEvents RBForeing As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents EntranceFeeTxt As System.Windows.Forms.TextBox
    Friend WithEvents ResetButt As System.Windows.Forms.Button
    Friend WithEvents OKButt As System.Windows.Forms.Button
    Friend WithEvents CBTicketbooths As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabProvince As System.Windows.Forms.Label
    Friend WithEvents CBProvince As System.Windows.Forms.ComboBox
    Friend WithEvents RequestRefundButt As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents RBIndividual As System.Windows.Forms.RadioButton
    Friend WithEvents RBGroup As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents RBSeperately As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RBTotally As System.Windows.Forms.RadioButton
    Friend WithEvents CBPartner As System.Windows.Forms.ComboBox
    Friend WithEvents LbPartner As System.Windows.Forms.Label
    Friend WithEvents Butt_SelectSubscriber As System.Windows.Forms.Button
    Friend WithEvents Lb_CustomerName As System.Windows.Forms.Label
    Friend WithEvents Butt_Record As System.Windows.Forms.Button
    Friend WithEvents Butt_AddSubscriber As System.Windows.Forms.Button
    Friend WithEvents CreditCard As System.Windows.Forms.CheckBox

    Private _booth As App.ReceiptUtilities.MatchMode
    ''' <summary>
    ''' A Dim at class level is Private, the same access as the surrounding Private fields.
    ''' </summary>
    Dim _isLoading As Boolean
    Private _totalPrice As Long
    Private _isSyncing As Boolean
    Private _dataTable As DataTable
    Dim _pollingThread As Threading.Thread

    Friend WithEvents tim As Timers.Timer
    ''' <summary>
    ''' Built during field initialization with a 2000 ms Interval, but it does not tick until Start
    ''' is called or Enabled is set. System.Timers.Timer raises Elapsed on a thread-pool thread
    ''' unless SynchronizingObject is set, so handlers that touch controls must marshal back to the
    ''' UI thread.
    ''' </summary>
    Private WithEvents PollTimer As Timers.Timer = New Timers.Timer(2000)
    ''' <summary>
    ''' Starts at 1 rather than the Double default of 0.
    ''' </summary>
    Private _sizeFactor As Double = 1

End Class
