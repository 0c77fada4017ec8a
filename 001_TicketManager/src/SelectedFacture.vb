' Shows one invoice's items and, when the invoice has a pending refund or cancel request, lets the
' user accept it, reject it or print refund letters. The caller sets FactureID before the form
' loads. The Load handler queries by that ID and decides which buttons are visible, and Reject
' later reads that visibility to tell which kind of request it is rejecting. Each accept or reject
' handler runs a conditional UPDATE with an OUTPUT clause, so an empty result means nothing
' changed. A follow-up lookup then tells a missing invoice apart from one already handled.
Imports App

Public Class SelectedFacture
    ''' <summary>
    ''' Must be assigned before the form is shown, because Load reads it once and every query in
    ''' this class filters on its text form.
    ''' </summary>
    Public FactureID As Guid
    Private Sub SelectedFacture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Items are joined to Museums so each row carries the museum Topic, and they are sorted by
        ' the museum's LayoutIndex.
        Dim Dt As DataTable = DatabaseHelper.ExecuteQuery("SELECT Facture_Item.*,Museums.Topic FROM Facture_Item INNER JOIN Museums ON Facture_Item.MuseumID=Museums.MuseumID WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "' ORDER BY Museums.LayoutIndex", True, 30, True, True)
        DGVFactureItem.DataSource = Dt
        ' Returns a row only when the invoice exists and has RefundRequest=1.
        Dt = DatabaseHelper.ExecuteQuery("SELECT F.CancelRequest FROM Factures AS F WHERE CONVERT(varchar(50),F.FactureID)='" & FactureID.ToString & "' AND F.RefundRequest=1", True, 30, True, True)
        ' Dt is replaced with the special-case rows only when a refund request was found.
        ' Otherwise it stays the empty result from the line above, so the test below takes the
        ' Else branch. Refund mode therefore needs both a refund request and at least one
        ' special-case row.
        If Dt.Rows.Count > 0 Then Dt = DatabaseHelper.ExecuteQuery("SELECT Facture_SpecialCase.* FROM Facture_SpecialCase WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
        If Dt.Rows.Count > 0 Then
            ' Each lookup column shows FullName or Topic while the cell keeps the ID, and each ID
            ' is aliased under its own column name.
            PersonalIDCol.DataSource = DatabaseHelper.ExecuteQuery("SELECT FullName,UserID AS ApplicantPersonalD FROM Users", True, 30, True, True)
            PersonalIDCol.DisplayMember = "FullName"
            PersonalIDCol.ValueMember = "ApplicantPersonalD"
            CorroborantPersonalID.DataSource = DatabaseHelper.ExecuteQuery("SELECT FullName,UserID AS CorroborantPersonalID FROM Users", True, 30, True, True)
            CorroborantPersonalID.DisplayMember = "FullName"
            CorroborantPersonalID.ValueMember = "CorroborantPersonalID"
            RequestTypeIDCol.DataSource = DatabaseHelper.ExecuteQuery("SELECT Topic,RequestTypeID FROM RequestTypes", True, 30, True, True)
            RequestTypeIDCol.DisplayMember = "Topic"
            RequestTypeIDCol.ValueMember = "RequestTypeID"
            DGVSpecialCase.DataSource = Dt
            DGVSpecialCase.Visible = True
            AcceptRequestButt.Visible = True
            RejectButt.Visible = True
            PrintRequestButt.Visible = True
        Else
            DGVSpecialCase.Visible = False
            AcceptRequestButt.Visible = False
            RejectButt.Visible = False
            PrintRequestButt.Visible = False
            ' Cancel mode needs both the DeleteTicket permission and CancelRequest=1 on the
            ' invoice. Otherwise no accept button is made visible here.
            If ReceiptUtilities.IsCategoryAllowed("DeleteTicket") = True Then
                Dt = DatabaseHelper.ExecuteQuery("SELECT F.CancelRequest FROM Factures AS F WHERE CONVERT(varchar(50),F.FactureID)='" & FactureID.ToString & "' AND F.CancelRequest=1", True, 30, True, True)
                If Dt.Rows.Count > 0 Then
                    AcceptCancelButt.Visible = True
                    RejectButt.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub AcceptCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles AcceptCancelButt.Click
        ' The Cancel filter stops the UPDATE from matching an invoice that is already cancelled,
        ' so a repeated accept returns no OUTPUT rows instead of updating again.
        Dim Dt As DataTable = DatabaseHelper.ExecuteQuery("UPDATE F SET F.Cancel=1 OUTPUT INSERTED.FactureID,INSERTED.FactureNumber FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "' AND (F.Cancel=0 OR F.Cancel IS NULL)", True, 30, True, True)
        If Dt.Rows.Count = 0 Then
            ' Runs only when nothing was updated. An empty result means no invoice has this ID; a
            ' row means it was already cancelled, and each case gets its own error message.
            Dt = DatabaseHelper.ExecuteQuery("SELECT F.Number FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
            If Dt.Rows.Count = 0 Then MsgBox("بلیطی با این مشخصات ثبت نشده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا") Else MsgBox("لغو این بلیط قبلاً تأیید شده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا")
        Else
            MsgBox("لغو این بلیط با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "ثبت")
        End If
        ' The form closes after every outcome, whether it succeeded or failed.
        Me.Close()
    End Sub

    Private Sub AcceptRefund(ByVal sender As Object, ByVal e As System.EventArgs) Handles AcceptRequestButt.Click
        ' Same pattern as AcceptCancel, but it sets Refunded and skips invoices already refunded.
        Dim Dt As DataTable = DatabaseHelper.ExecuteQuery("UPDATE F SET F.Refunded=1 OUTPUT @@ROWCOUNT,INSERTED.FactureID,INSERTED.FactureNumber FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "' AND (F.Refunded=0 OR F.Refunded IS NULL)", True, 30, True, True)
        If Dt.Rows.Count = 0 Then
            Dt = DatabaseHelper.ExecuteQuery("SELECT F.Number FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
            If Dt.Rows.Count = 0 Then MsgBox("بلیطی با این مشخصات ثبت نشده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا") Else MsgBox("استرداد این بلیط قبلاً تأیید شده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا")
        Else
            MsgBox("استرداد این بلیط با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "ثبت")
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unlike the accept handlers, this one leaves the form open after it finishes.
    ''' </summary>
    Private Sub Reject(ByVal sender As Object, ByVal e As System.EventArgs) Handles RejectButt.Click
        Dim Dt As DataTable
        ' The mode comes from the visibility set in Load: AcceptRequestButt is shown only in
        ' refund mode, and AcceptCancelButt only in cancel mode.
        If Me.AcceptRequestButt.Visible = True Then
            ' Any answer other than Yes returns before the database is touched.
            If MsgBox("درخواست استرداد این بلیط رد شود؟", MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.YesNo Or MsgBoxStyle.OkOnly, "تأیید") <> MsgBoxResult.Yes Then Exit Sub
            ' Clears the refund request only while the invoice is not yet refunded, so a request
            ' that was already accepted cannot be rejected afterwards.
            Dt = DatabaseHelper.ExecuteQuery("UPDATE F SET F.RefundRequest=0 OUTPUT @@ROWCOUNT,INSERTED.FactureID,INSERTED.FactureNumber FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "' AND (F.Refunded=0 OR F.Refunded IS NULL)", True, 30, True, True)
            If Dt.Rows.Count = 0 Then
                Dt = DatabaseHelper.ExecuteQuery("SELECT F.Number FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
                If Dt.Rows.Count = 0 Then MsgBox("بلیطی با این مشخصات ثبت نشده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا") Else MsgBox("استرداد این بلیط قبلاً تأیید شده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا")
            Else
                MsgBox("درخواست استرداد بلیط رد شد. ", MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "ثبت")
            End If
        ElseIf AcceptCancelButt.Visible = True Then
            If MsgBox("درخواست لغو این بلیط رد شود؟", MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.YesNo Or MsgBoxStyle.OkOnly, "تأیید") <> MsgBoxResult.Yes Then Exit Sub
            ' Clears the cancel request only while the invoice is not yet cancelled. An empty
            ' result goes through the same two-way lookup as the other handlers.
            Dt = DatabaseHelper.ExecuteQuery("UPDATE F SET F.CancelRequest=0 OUTPUT @@ROWCOUNT,INSERTED.FactureID,INSERTED.FactureNumber FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "' AND (F.Cancel=0 OR F.Cancel IS NULL)", True, 30, True, True)
            If Dt.Rows.Count = 0 Then
                Dt = DatabaseHelper.ExecuteQuery("SELECT F.Number FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
                If Dt.Rows.Count = 0 Then MsgBox("بلیطی با این مشخصات ثبت نشده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا") Else MsgBox("لغو این بلیط قبلاً تأیید شده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا")
            Else
                MsgBox("درخواست لغو بلیط رد شد. ", MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "ثبت")
            End If
        End If
    End Sub

    Private Sub PrintRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintRequestButt.Click
        ' FactureID is selected twice, so index 2 is FactureNumber, 3 is FactureDate and 4 is
        ' FactureTime, as the letter text below expects.
        Dim Dt As DataTable = DatabaseHelper.ExecuteQuery("SELECT F.FactureID,F.FactureID,F.FactureNumber,F.FactureDate,F.FactureTime FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
        If Dt.Rows.Count = 0 Then
            Dt = DatabaseHelper.ExecuteQuery("SELECT F.Number FROM Factures AS F WHERE CONVERT(varchar(50),FactureID)='" & FactureID.ToString & "'", True, 30, True, True)
            If Dt.Rows.Count = 0 Then MsgBox("بلیطی با این مشخصات ثبت نشده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا") Else MsgBox("استرداد این بلیط قبلاً تأیید شده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "خطا")
        Else
            ' Like the other prints, the letters go straight to the printer when FastPrint is set.
            PrintText.FastPrint = DatabaseHelper.FastPrint
            If MsgBox("آیا مایل به گرفتن چاپ رسید تعهد از بازدیدکننده هستید؟", MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.YesNo Or MsgBoxStyle.OkOnly, "تأیید") = MsgBoxResult.Yes Then
                PrintText.PrintTitle = "بسمه تعالی"
                ' Reads row 0 of DGVSpecialCase, which holds at least one row whenever this button
                ' is visible. The barcode is the date, time and number joined with no separator:
                ' date "20", time "15" and number "7" give "20157".
                PrintText.PrintContent = "اینجانب " & Me.DGVSpecialCase.Rows(0).Cells(VisitorFullNameCol.Name).Value & " فرزند " & Me.DGVSpecialCase.Rows(0).Cells(VisitorFatherNameCol.Name).Value & " به شماره شناسنامه " & Me.DGVSpecialCase.Rows(0).Cells(VisitorIDCol.Name).Value & " و شماره ملی " & Me.DGVSpecialCase.Rows(0).Cells(VisitorMelliCodeCol.Name).Value & " درخواست استرداد وجه بلیط به شماره " & Dt.Rows(0)(2) & " و بارکد " & Dt.Rows(0)(3) & Dt.Rows(0)(4) & Dt.Rows(0)(2) & " را دارم."
                ' Footer is two lines, with the name caption above the signature caption.
                PrintText.PrintFooter = "نام و نام خانوادگی" & ChrW(&HA) & ChrW(&HD) & "امضاء"
                PrintText.Print_DataGridView()
            End If
            If MsgBox("آیا مایل به گرفتن چاپ رسید برای بازدیدکننده هستید؟", MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.YesNo Or MsgBoxStyle.OkOnly, "تأیید") = MsgBoxResult.Yes Then
                PrintText.PrintTitle = "بسمه تعالی"
                ' Amount and count are printed as dash placeholders, left for filling in by hand.
                PrintText.PrintContent = "بازدید کننده محترم آقا/خانم " & Me.DGVSpecialCase.Rows(0).Cells(VisitorFullNameCol.Name).Value & ChrW(&HD) & ChrW(&HA) & "مبلغ " & "-------------" & " بابت برگشت تعداد " & "---" & " از بلیط الکترونیکی شما به شماره " & Dt.Rows(0)(2) & " و بارکد " & Dt.Rows(0)(3) & Dt.Rows(0)(4) & Dt.Rows(0)(2) & " پس از تأیید مراجع ذیصلاح قابل استرداد وجه فوق منوط به تأیید اداره کل خزانه در وزارت امور اقتصاد و دارایی است. زمان تقریبی استرداد وجه حداقل سه ماه می باشد." & ChrW(&HD) & ChrW(&HA) & "شماره پیگیری:"
                ' Reset because PrintText keeps its settings between prints, so the first letter's
                ' footer would otherwise carry over.
                PrintText.PrintFooter = ""
                PrintText.Print_DataGridView()
            End If
            ' Shown whether or not either letter was printed.
            MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.OkOnly, "ثبت")
        End If
        ' Closes in both branches, including when the invoice was not found.
        Me.Close()
    End Sub
End Class
