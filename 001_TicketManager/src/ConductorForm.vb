' Checks scanned ticket barcodes at a museum gate and, where the signed-in user is allowed, lets
' the operator change which museum this station checks for. A code typed or scanned into the text
' box goes through TicketChecking on Enter or on the confirm button. TicketChecking parses it,
' checks dates, marks matching ticket items used in the database, and picks a coloured status
' message. CheckTimer is restarted after every check, and its tick clears that message.
Imports App

Public Class ConductorForm

    ''' <summary>
    ''' Enter is also suppressed by the filter below, because its character is not a digit, but it
    ''' is still handled here: the box's text is checked and then cleared for the next scan.
    ''' </summary>
    Private Sub TrackingCodeTxt_KeyDown(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackingCodeTextBox.KeyDown
        Try
            ' Lets through top-row digits (KeyValue 48–57), numpad digits, the numpad decimal key,
            ' Backspace and Delete; any other key press never reaches the text.
            If Not Char.IsNumber(ChrW(e.KeyValue)) AndAlso Not (e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9) AndAlso e.KeyCode <> Keys.Decimal AndAlso e.KeyCode <> Keys.Back AndAlso e.KeyCode <> Keys.Delete Then
                e.SuppressKeyPress = True
            End If

            If e.KeyCode = Keys.Enter Then
                Dim MuseumName As String = sender.Text
                TicketChecking(sender.Text)
                sender.Text = ""
            End If
        Catch ex As Exception
            ex.Source = "TrackingCodeTxt_KeyPress"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' The museum picker, its label and the timer are turned on only when the user may use the
    ''' SetPlace category; otherwise they keep their designer state.
    ''' </summary>
    Private Sub ConductorForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If ReceiptUtilities.IsCategoryAllowed("SetPlace") Then
                ' Lists only active museums, in LayoutIndex order, with Topic shown and MuseumID
                ' as the value.
                MuseumComboBox.DataSource = DatabaseHelper.ExecuteQuery("SELECT MuseumID,Topic FROM Museums WHERE Active=1 ORDER BY LayoutIndex", True, 30, True, True)
                MuseumComboBox.DisplayMember = "Topic"
                MuseumComboBox.ValueMember = "MuseumID"
                ' MuseumID comes back as Byte (tinyint), and the combo matches values by type too.
                MuseumComboBox.SelectedValue = CByte(ReceiptUtilities.Company.StoreID)
                MuseumComboBox.Visible = True
                LocationLabel.Visible = True
                CheckTimer.Enabled = True
                CheckTimer.Start()
            End If
        Catch ex As Exception
            ex.Source = "ConductorForm_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' The button does one of two things: saves a changed museum choice, or checks the typed code
    ''' the same way Enter does.
    ''' </summary>
    Private Sub OKButt_Click(ByVal sender As System.Windows.Forms.Button, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        Try
            ' Takes the save branch only when the picker is shown and its value differs from the
            ' current StoreID; an unchanged choice falls through to a ticket check.
            If MuseumComboBox.Visible AndAlso ReceiptUtilities.Company.StoreID <> MuseumComboBox.SelectedValue Then
                ReceiptUtilities.Company.StoreID = MuseumComboBox.SelectedValue
                ' The settings step runs in a fixed order: make a header-free AppSett.mdb from
                ' Appett.ASI, save StoreID, delete the old .ASI, rebuild it with a header from the
                ' .mdb, then delete the .mdb.
                ReceiptUtilities.CopyWithoutHeader(My.Application.Info.DirectoryPath + "\Appett.ASI", My.Application.Info.DirectoryPath + "\AppSett.mdb")
                DatabaseHelper.SaveSettings({"StoreID"}, {CStr(ReceiptUtilities.Company.StoreID)})
                ReceiptUtilities.DeleteFilePermanently(My.Application.Info.DirectoryPath + "\Appett.ASI")
                ReceiptUtilities.CopyWithHeader(My.Application.Info.DirectoryPath + "\AppSett.mdb", My.Application.Info.DirectoryPath + "\Appett.ASI")
                ReceiptUtilities.DeleteFilePermanently(My.Application.Info.DirectoryPath + "\AppSett.mdb")
                MsgBox("با موفقیت ثبت شد. ", vbMsgBoxRtlReading + vbMsgBoxRight, "ثبت")
            Else
                TicketChecking(TrackingCodeTextBox.Text)
                TrackingCodeTextBox.Text = ""
            End If
        Catch ex As Exception
            ex.Source = "OKButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Any failure, such as a short code or a database error, is caught and logged with the barcode
    ''' in Source, and the status label is left as it was.
    ''' </summary>
    Private Sub TicketChecking(ByVal barcode As String)
        Try
            ' The length test is on the raw input, before non-digits are stripped.
            If barcode.Length > 12 Then
                ' Walks backwards so that removing a character does not shift the indexes still to
                ' be visited.
                For i = barcode.Length - 1 To 0 Step -1
                    If Not IsNumeric(barcode(i)) Then
                        barcode = barcode.Remove(i, 1)
                    End If
                Next

                ' At least 17 digits must remain; otherwise Substring throws and the exception is
                ' logged.
                barcode = barcode.Substring(0, 17)
                ' A leading nonzero digit selects the branch that sets Used=1. A leading zero is
                ' dropped and selects the branch that increments UsedNumber.
                Dim bool As Boolean = (barcode.Substring(0, 1)) <> "0"
                If Not bool Then
                    barcode = barcode.Substring(1)
                End If
                ' When the code starts with 31, the ticket number and date fields sit one digit
                ' further right.
                Dim TicketNumber As Integer = CInt(If(CDbl(barcode.Substring(0, 2)) = 31, barcode.Substring(13), barcode.Substring(12)))
                Dim FactureDate As Integer = CInt(If(CDbl(barcode.Substring(0, 2)) = 31, barcode.Substring(1, 8), barcode.Substring(0, 8)))
                ' Leading zeros in the ticket part are removed for the Net_Code match. For
                ' example, a 16-digit code ending in 0042 gives TicketNumber 42, and barcode
                ' becomes its first 12 digits followed by 42.
                barcode = barcode.Substring(0, 12) + CType(CType(barcode.Substring(12), Int32), String)

                ' Rejects an 8-digit date value outside 13960000–14100000 before any database
                ' work.
                If FactureDate < 13960000 Or FactureDate > 14100000 Then
                    StatusLabel.Text = "بارکد معتبر نمی‌باشد!"
                    StatusLabel.ForeColor = Color.Red
                ElseIf Not ReceiptUtilities.IsWithinDateRange(FactureDate, ReceiptUtilities.Company.ValidityTime) Then
                    StatusLabel.Text = "بلیط منقضی شده است!"
                    StatusLabel.ForeColor = Color.Red
                Else
                    My.Forms.Main.GetDate()
                    ' A non-null ValidityTime stored on the ticket's facture adds its own expiry
                    ' check; null or no rows skip it.
                    Dim dtest As DataTable = DatabaseHelper.ExecuteQuery("SELECT F.ValidityTime FROM Facture_Item AS FI INNER JOIN Factures AS F ON F.FactureID=FI.FactureID AND ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & ")) AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)", True, 30, True, True)
                    If dtest IsNot Nothing AndAlso dtest.Rows.Count > 0 AndAlso Not dtest.Rows(0)(0) Is DBNull.Value AndAlso Not ReceiptUtilities.IsWithinDateRange(FactureDate, dtest.Rows(0)(0)) Then
                        StatusLabel.Text = "بلیط منقضی شده است!"
                        StatusLabel.ForeColor = Color.Red
                    Else
                        ' Both updates touch only unused, uncancelled items for this museum and
                        ' return each updated Number, or a single 0 when nothing matched. The
                        ' zero-prefixed branch only counts uses and outputs 1 per item.
                        Dim dt As DataTable = If(bool, DatabaseHelper.ExecuteQuery("DECLARE @Count int;DECLARE @tab table (Number int);UPDATE FI SET FI.CheckedTime=" & DatabaseHelper.ItemCount & ",FI.CheckedDate=" & DatabaseHelper.FactureDate & ",FI.Used=1 OUTPUT INSERTED.Number into @tab FROM Facture_Item AS FI INNER JOIN Factures AS F ON F.FactureID=FI.FactureID AND ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & ")) AND FI.MuseumID=" & ReceiptUtilities.Company.StoreID & " AND (FI.Used=0 OR FI.Used IS NULL) AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0) SELECT @Count=@@ROWCOUNT;IF @Count=0" & vbTab & "SELECT @Count ELSE" & vbTab & "SELECT Number FROM @tab", True, 30, True, True), DatabaseHelper.ExecuteQuery("DECLARE @Count int;DECLARE @tab table (Number int);UPDATE FI SET FI.UsedNumber=ISNULL(FI.UsedNumber+1,1) OUTPUT 1 into @tab FROM Facture_Item AS FI INNER JOIN Factures AS F ON F.FactureID=FI.FactureID AND ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & ")) AND FI.MuseumID=" & ReceiptUtilities.Company.StoreID & " AND (FI.Used=0 OR FI.Used IS NULL) AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0) SELECT @Count=@@ROWCOUNT;IF @Count=0" & vbTab & "SELECT @Count ELSE" & vbTab & "SELECT Number FROM @tab", True, 30, True, True))
                        ' Nothing updated; the queries below find out why so the right message can
                        ' be shown.
                        If dt.Rows.Count = 0 OrElse dt.Rows(0)(0) = 0 Then
                            ' Is there an uncancelled ticket with any item at all?
                            dt = DatabaseHelper.ExecuteQuery("SELECT F.FactureID FROM Facture_Item AS FI INNER JOIN Factures AS F ON F.FactureID=FI.FactureID AND ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & ")) AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)", True, 30, True, True)
                            If dt.Rows.Count = 0 Then
                                ' No uncancelled item, so any facture found here means the ticket
                                ' exists but was cancelled.
                                dt = DatabaseHelper.ExecuteQuery("SELECT F.FactureID FROM Factures AS F WHERE ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & "))", True, 30, True, True)
                                If dt.Rows.Count = 0 Then
                                    StatusLabel.Text = "این بلیط معتبر نمی‌باشد!"
                                Else
                                    StatusLabel.Text = "این بلیط باطل شده است!"
                                End If
                                StatusLabel.ForeColor = Color.Red
                            Else
                                ' The ticket is valid. Does it have an item for this museum,
                                ' whether used or not?
                                dt = DatabaseHelper.ExecuteQuery("SELECT F.FactureID FROM Facture_Item AS FI INNER JOIN Factures AS F ON F.FactureID=FI.FactureID AND ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & ")) AND FI.MuseumID=" & ReceiptUtilities.Company.StoreID, True, 30, True, True)
                                If dt.Rows.Count = 0 Then
                                    dt = DatabaseHelper.ExecuteQuery("SELECT F.FactureID FROM Factures AS F WHERE ((F.FactureNumber=" & TicketNumber & " AND F.FactureDate=" & FactureDate & ") OR (F.Net_Code=" & barcode & "))", True, 30, True, True)
                                    If dt.Rows.Count = 0 Then
                                        StatusLabel.Text = "این بلیط معتبر نمی‌باشد!"
                                        StatusLabel.ForeColor = Color.Red
                                    Else
                                        ' Uses the company's museum name, with a fixed word as the
                                        ' fallback when that name is Nothing.
                                        StatusLabel.Text = "این بلیط برای این " + If(ReceiptUtilities.Company.MuseumName, "موزه") + " نیست!"
                                        StatusLabel.ForeColor = Color.Red
                                    End If
                                Else
                                    ' An item for this museum exists but was not updated, so it
                                    ' has already been used.
                                    StatusLabel.Text = "این بلیط قبلاً باطل شده است!"
                                    StatusLabel.ForeColor = Color.Red
                                End If
                            End If
                        Else
                            ' Shows the first returned Number as the person count in green.
                            StatusLabel.Text = "با موفقیت ثبت شد." & vbCrLf & dt.Rows(0)(0) & " نفر"
                            StatusLabel.ForeColor = Color.Green
                        End If
                    End If
                End If
            Else
                StatusLabel.Text = "بارکد معتبر نمی‌باشد!"
                StatusLabel.ForeColor = Color.Red
            End If

            ' Restarting the timer makes the status message stay for one full interval after each
            ' check.
            CheckTimer.Stop()
            CheckTimer.Start()
        Catch ex As Exception
            ex.Source = "TicketChecking:" + If(barcode Is Nothing, "Nothing", barcode)
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Becomes True after the first tick, so the background and centring below run only once.
    ''' </summary>
    Private st As Boolean
    Private Sub Tim_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckTimer.Tick
        Try
            CheckTimer.Stop()
            StatusLabel.Text = ""
            If Not st Then
                MainPanel.BackgroundImage = System.Drawing.Image.FromFile(AppDomain.CurrentDomain.BaseDirectory + "Image/Background.jpg")
                ' Centres the status panel horizontally on ReceiptUtilities.ScreenWidth and keeps
                ' its vertical position.
                StatusPanel.Location = New Point((ReceiptUtilities.ScreenWidth / 2) - (StatusPanel.Width / 2), StatusPanel.Location.Y)
            End If
            st = True
        Catch ex As Exception
            ex.Source = "Tim_Tick"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

End Class
