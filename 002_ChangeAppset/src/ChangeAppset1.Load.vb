Imports System.Data.SqlClient
Imports System.IO

' The pieces of ChangeAppset1 that call into ChangeAppset1.3/.4/.5, whose SQL, setting names and
' labels are hidden behind StringPool.GetString: they stay out of the build with them (README).
Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Private Sub InitializeForm()

        ' Each box gets its own getter call. Boxes bound to one shared table object share a
        ' position and change selection together.
        ChoiceBox1.DataSource = GetDatabaseTable()
        ChoiceBox1.ValueMember = "ID"
        ChoiceBox1.DisplayMember = "Name"

        ChoiceBox2.DataSource = GetDatabaseTable()
        ChoiceBox2.ValueMember = "ID"
        ChoiceBox2.DisplayMember = "Name"

        ChoiceBox4.DataSource = GetSecondDatabaseTable()
        ChoiceBox4.ValueMember = "ID"
        ChoiceBox4.DisplayMember = "Name"

        ChoiceBox3.DataSource = GetSecondDatabaseTable()
        ChoiceBox3.ValueMember = "ID"
        ChoiceBox3.DisplayMember = "Name"

        ChoiceBox6.DataSource = CreateSampleTable()
        ChoiceBox6.ValueMember = "ID"
        ChoiceBox6.DisplayMember = "Name"

        ChoiceBox5.DataSource = CreateSampleTable()
        ChoiceBox5.ValueMember = "ID"
        ChoiceBox5.DisplayMember = "Name"

        ExportComboBox.DataSource = GetDebsTable()
        ExportComboBox.ValueMember = "ID"
        ExportComboBox.DisplayMember = "Name"

        ImportComboBox.DataSource = GetDebsTable()
        ImportComboBox.ValueMember = "ID"
        ImportComboBox.DisplayMember = "Name"

        SelectionComboBox06.DataSource = GetDebsTable()
        SelectionComboBox06.ValueMember = "ID"
        SelectionComboBox06.DisplayMember = "Name"

        SelectionComboBox05.DataSource = GetDebsTable()
        SelectionComboBox05.ValueMember = "ID"
        SelectionComboBox05.DisplayMember = "Name"

        ResourceProtection.LoginHost.LoginWindow.LoadingForm.Close()

        Dim cf As DialogResult = ResourceProtection.LoginHost.LoginWindow.LoadingForm.ShowDialog()
        With _openFileDialog2
            .Filter = "Appset (*.Appset*)|*.Appset*"
            .RestoreDirectory = False
            FilePathTextBox.Text = .DefaultExt
            ' With an empty path in the loading form, every control moves up 200 pixels and
            ' the form shrinks by the same amount. The two values must stay equal or the
            ' layout leaves a gap or clips controls.
            If ResourceProtection.LoginHost.LoginWindow.LoadingForm.FilePathTextBox.Text = "" Then
                For Each ctrl As Control In Me.Controls
                    ctrl.Location = New Point(ctrl.Location.X, ctrl.Location.Y - 200)
                Next
                Me.Size = New Size(Me.Size.Width, Me.Size.Height - 200)
            End If
        End With

        ' For the SEP role these options are hidden. They are not disabled, so code can still
        ' reach them.
        If theLoginRoll = LoginRoll.SEP Then
            ActionButton06.Visible = False
            LegacyFormatComboBox.Visible = False
            LegacyComboBox.Visible = False
            ActionButton08.Visible = False
            LogCheckBox.Visible = False
            OptionCheckBox09.Visible = False
            ActionButton07.Visible = False
            EncryptCheckBox.Visible = False
            AutoConnectCheckBox.Visible = False
            ActionButton16.Visible = False
            BackupCheckBox.Visible = False
            CompressCheckBox.Visible = False
            ActionButton17.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Compares by Name, so every text box in the chain needs a unique Name. Enter applies the
    ''' current field through its button, then moves focus to the next field in a fixed order.
    ''' </summary>
    Private Sub OnTextBoxKeyDown(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Return Then
            If sender.Name = InputTextBoxTwo.Name Then
                ' The change is applied before the focus moves, so the next field sees the
                ' updated settings.
                ApplyAppsetChangesClick(ActionButton1, Nothing)
                DatabaseTextBox2.Focus()
            ElseIf sender.Name = DatabaseTextBox2.Name Then
                ApplyAppsetChangesClick(ActionButtonOne, Nothing)
                InputTextBoxFour.Focus()
            ElseIf sender.Name = InputTextBoxFour.Name Then
                ApplyAppsetChangesClick(ActionButtonTwo, Nothing)
                InputTextBoxFive.Focus()
            ElseIf sender.Name = InputTextBoxFive.Name Then
                ApplyAppsetChangesClick(ActionButtonThree, Nothing)
                ConfirmPasswordTextBox.Focus()
            ElseIf sender.Name = ConfirmPasswordTextBox.Name Then
                ApplyAppsetChangesClick(ActionButtonNine, Nothing)
                CheckOption16.Focus()
            ElseIf sender.Name = InputTextBoxThirteen.Name Then
                ApplyAppsetChangesClick(ActionButtonTwelve, Nothing)
                InputTextBoxFifteen.Focus()
            ElseIf sender.Name = InputTextBoxFifteen.Name Then
                ApplyAppsetChangesClick(ActionButtonFourteen, Nothing)
                ChoiceBox6.Focus()
            ElseIf sender.Name = KeyInputTextBox1.Name Then
                ApplyAppsetChangesClick(ActionButton2, Nothing)
                BackupPathTextBox.Focus()
            ElseIf sender.Name = BackupPathTextBox.Name Then
                ApplyAppsetChangesClick(ActionButton4, Nothing)
                ChoiceBox1.Focus()
            End If
        End If
    End Sub

    Private Sub HandleButton1Click(sender As Object, e As EventArgs) Handles Button194.Click
        ApplyAppsetChangesClick(CType(sender, Button), e)
    End Sub

End Class
