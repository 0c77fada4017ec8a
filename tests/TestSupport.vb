' Shared test setup: the database and settings file the program reads, one UI thread for every
' form, and answers to the modal dialogs (MsgBox, ShowDialog) the program opens while a test runs.
Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestSupport.DisposeFormsAfterEachTest>

Public Module TestSupport
    ''' <summary>The checkout holding 001_TicketManager: above the test binaries, else above the current folder.</summary>
    Public ReadOnly RepoRoot As String = If(FindRoot(AppDomain.CurrentDomain.BaseDirectory), FindRoot(Environment.CurrentDirectory))
    Public ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory

    Private Function FindRoot(dir As String) As String
        Do Until Directory.Exists(Path.Combine(dir, "001_TicketManager"))
            dir = dir.TrimEnd(Path.DirectorySeparatorChar)
            If dir = "" Then Return Nothing
            dir = Path.GetDirectoryName(dir)
        Loop
        Return dir
    End Function

    ''' <summary>Runs a shell command from the repository root; fails the test on a non-zero exit.</summary>
    Public Function Shell(command As String) As String
        Dim psi As New ProcessStartInfo("bash", "-c """ & command.Replace("""", "\""") & """") With {
            .WorkingDirectory = RepoRoot, .UseShellExecute = False,
            .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            Dim err = p.StandardError.ReadToEndAsync()
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(command & " failed: " & out & err.Result)
            Return out
        End Using
    End Function

    ''' <summary>Runs SQL on the test database as the program's user; returns its rows, unaligned.</summary>
    Public Function Psql(sql As String) As String
        Return Shell("PGPASSWORD=ticket psql -h localhost -U ticket -d TicketManager -tA -c '" & sql.Replace("'", "'\''") & "'").Trim()
    End Function

    ''' <summary>
    ''' A fresh database with the schema, seed and sample rows, and a fresh settings file beside the
    ''' program, with the settings rows given as NAME=VALUE.
    ''' </summary>
    Public Sub ResetAll(ParamArray settings As String())
        Shell("bash 001_TicketManager/db/create-db.sh")
        Shell("bash 001_TicketManager/db/make-settings.sh '" & BinDir & "' " & String.Join(" ", settings))
    End Sub

    Private _ui As Control
    Private ReadOnly _uiReady As New ManualResetEventSlim()

    ''' <summary>Runs the body on the one UI thread that holds every form (My.Forms is per thread).</summary>
    Public Sub OnUi(body As Action)
        If _ui Is Nothing Then
            Dim t As New Thread(Sub()
                                    _ui = New Control()
                                    _ui.CreateControl()
                                    Dim h = _ui.Handle
                                    _uiReady.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            _uiReady.Wait()
        End If
        Dim failure As Exception = Nothing
        _ui.Invoke(Sub()
                       Try
                           body()
                       Catch ex As Exception
                           failure = ex
                       End Try
                   End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Disposes every form a test left open, so the next test gets fresh default instances.</summary>
    <AttributeUsage(AttributeTargets.Assembly)>
    Public Class DisposeFormsAfterEachTestAttribute
        Inherits Sdk.BeforeAfterTestAttribute

        Public Overrides Sub After(methodUnderTest As MethodInfo)
            If _ui Is Nothing Then Return
            OnUi(Sub()
                     For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                         f.Hide()
                         f.Dispose()
                     Next
                 End Sub)
        End Sub
    End Class

    ''' <summary>Text of a message box form, as Mono's MessageBox keeps it.</summary>
    Public Function MessageText(f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>An answer that clicks the button with this text (MsgBox buttons: OK, Yes, No, Cancel).</summary>
    Public Function Press(buttonText As String) As Action(Of Form)
        Return Sub(f)
                   For Each b In AllControls(f).OfType(Of Button)()
                       If b.Text.Replace("&", "") = buttonText Then b.PerformClick() : Return
                   Next
                   Throw New Exception("no button " & buttonText & " on " & MessageText(f))
               End Sub
    End Function

    ''' <summary>An answer for Mono's file and folder dialogs: picks this path, then OK/Save/Open.</summary>
    Public Function Choose(target As String) As Action(Of Form)
        Return Sub(f)
                   Dim owner = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                   If TypeOf owner Is FolderBrowserDialog Then
                       CType(owner, FolderBrowserDialog).SelectedPath = target
                       f.DialogResult = DialogResult.OK
                   Else
                       CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), ComboBox).Text = target
                       AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>The PDFs printed so far (the CUPS PDF queue writes them to ~/PDF).</summary>
    Public Function Pdfs() As String()
        Dim dir = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Return If(Directory.Exists(dir), Directory.GetFiles(dir, "*.pdf"), {})
    End Function

    ''' <summary>The text of a printed PDF in the order it is drawn (pdftotext -raw).</summary>
    Public Function PdfText(pdf As String) As String
        Return Shell("pdftotext -raw '" & pdf & "' -")
    End Function

    ''' <summary>The code that a printed receipt's barcode holds (pdftoppm, then ZXing); Nothing where none is read.</summary>
    Public Function Barcode(pdf As String) As String
        Dim png = Path.Combine(Path.GetTempPath(), "receipt")
        Shell("pdftoppm -r 150 -png -singlefile '" & pdf & "' " & png)
        Using page As New Bitmap(png & ".png")
            Dim reader As New ZXing.BarcodeReader()
            reader.Options.PossibleFormats = {ZXing.BarcodeFormat.CODE_128}
            reader.Options.TryHarder = True
            Return reader.Decode(page)?.Text
        End Using
    End Function

    ''' <summary>
    ''' Whether printed text shows the amount or code (digits and commas), read without direction
    ''' marks. pdftotext may space a number's characters apart, and where Ghostscript has stored a
    ''' glyph in a Type 3 font (which glyphs depends on the printed date and time) it gives a control
    ''' character or a space for that digit or comma, the same one wherever the character stands (a
    ''' character's first place names a group, its other places repeat it). One such glyph it may give
    ''' no character at all, so one of the value's characters, the same one throughout, may be absent.
    ''' </summary>
    Public Function Shows(printed As String, value As String) As Boolean
        printed = System.Text.RegularExpressions.Regex.Replace(printed, "[\u200E\u200F\u202A-\u202E]", "")
        Dim pattern = Function(absent As Char) String.Join("[ \t]*", value.Select(Function(c, i) If(value.IndexOf(c) < i, "\k<c" & AscW(c) & ">", "(?<c" & AscW(c) & ">[" & c & " \x01-\x1F]" & If(c = absent, "?", "") & ")")))
        Return value.Distinct().Any(Function(absent) System.Text.RegularExpressions.Regex.IsMatch(printed, pattern(absent)))
    End Function

    ''' <summary>The program's default forms of the calling thread (My.Forms is per thread): use on the UI thread.</summary>
    Friend ReadOnly Property Forms As Global.TicketManager.My.MyProject.MyForms
        Get
            Return Global.TicketManager.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' The program's start, on the UI thread: Main, then Login in start mode answered with this role
    ''' and password; LoadFirstPage opens the role's screen.
    ''' </summary>
    Public Sub StartAs(role As Byte, password As String)
        Using New Dialogs()
            Forms.Main.Show()
        End Using
        Forms.Login.CloseButton.Visible = False
        Using New Dialogs(Sub(f)
                              Dim l = DirectCast(f, Global.TicketManager.Login)
                              l.RollComboBox.SelectedValue = role
                              l.PasswordTextBox.Text = password
                              l.LoginButton.PerformClick()
                          End Sub)
            Forms.Login.ShowDialog(Forms.Main)
        End Using
    End Sub

    ''' <summary>Clicks a grid cell's content (a button cell) as the user does.</summary>
    Public Sub ClickCell(g As DataGridView, column As DataGridViewColumn, row As Integer)
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(column.Index, row)})
    End Sub

    Public Sub DoubleClickCell(g As DataGridView, column As DataGridViewColumn, row As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(column.Index, row)})
    End Sub

    Public Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each child In AllControls(c)
                Yield child
            Next
        Next
    End Function

    ''' <summary>
    ''' While in use, answers each modal form the program opens on the UI thread: the next queued
    ''' answer if any, else a message box gets its first button and any other dialog is cancelled.
    ''' Shown records each message box's text and each other dialog's type name.
    ''' </summary>
    Public Class Dialogs
        Implements IDisposable
        Public ReadOnly Shown As New List(Of String)
        Private ReadOnly _answers As Queue(Of Action(Of Form))
        Private ReadOnly _timer As New Windows.Forms.Timer With {.Interval = 150}
        Private ReadOnly _seen As New HashSet(Of Form)

        Public Sub New(ParamArray answers() As Action(Of Form))
            _answers = New Queue(Of Action(Of Form))(answers)
            AddHandler _timer.Tick, AddressOf Answer
            _timer.Start()
        End Sub

        Private Sub Answer(sender As Object, e As EventArgs)
            Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not _seen.Contains(f))
            If modal Is Nothing Then Return
            _seen.Add(modal)
            Dim isBox = modal.GetType().Name = "MessageBoxForm"
            Shown.Add(If(isBox, MessageText(modal), modal.GetType().Name))
            ' Answered after this tick returns: Mono's timer does not tick again inside its own
            ' handler, so a dialog that the answer opens would not be answered.
            Dim answer = If(_answers.Count > 0, _answers.Dequeue(), Nothing)
            modal.BeginInvoke(Sub()
                                  If answer IsNot Nothing Then
                                      answer(modal)
                                  ElseIf isBox Then
                                      AllControls(modal).OfType(Of Button)().First().PerformClick()
                                  Else
                                      modal.DialogResult = DialogResult.Cancel
                                  End If
                              End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class
End Module
