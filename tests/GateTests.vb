' Gate check: the gate user (1111) logs in, ConductorForm opens as the role's first page,
' and ticket codes go in as the receipt prints them (a sale saved and printed by the booth's
' DatabaseHelper.SaveOrder). The gate's museum is chosen in the same form and kept in Appett.ASI.
Imports App
Imports TicketManager

Public Class GateTests
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub() Forms.Main.Close())
    End Sub

    ''' <summary>Fresh database with a second museum, then the program's start: Main, and Login in start mode as the gate user.</summary>
    Private Shared Function StartAsGate() As ConductorForm
        ResetAll()
        Psql("INSERT INTO ""Museums"" (""MuseumID"",""Topic"",""Price"",""Price_Foreign"",""Active"",""LayOutIndex"") VALUES (2,'کاخ',300000,900000,1,2)")
        Dim gate As ConductorForm = Nothing
        OnUi(Sub() gate = OpenGate())
        Return gate
    End Function

    Private Shared Function OpenGate() As ConductorForm
        If Forms.Main.Visible Then Forms.Main.Close()
        StartAs(1, "1111")
        Assert.True(Forms.ConductorForm.Visible, "gate screen not open")
        Return Forms.ConductorForm
    End Function

    ''' <summary>A cash sale of (museum, persons) pairs saved and printed as the booth does; returns the printed ticket code.</summary>
    Private Shared Function Sell(ParamArray museumPersons As Integer()) As String
        Dim sale As New ReceiptUtilities.Invoice With {.Payment = New ReceiptUtilities.PaymentInfo With {.MethodCode = 1}}
        sale.Lines = Enumerable.Range(0, museumPersons.Length \ 2).Select(Function(i) New ReceiptUtilities.OrderLine With {
            .Id = museumPersons(2 * i), .Topic = "موزه", .UnitPrice = 100000, .Quantity = museumPersons(2 * i + 1)}).ToArray()
        Assert.Null(DatabaseHelper.SaveOrder(sale))
        Return PrintDGV.PrintBarcode
    End Function

    Private Shared Function Scan(gate As ConductorForm, code As String) As String
        gate.TrackingCodeTextBox.Text = code
        gate.ConfirmButton.PerformClick()
        Return gate.StatusLabel.Text
    End Function

    <Fact>
    Public Sub TicketIsAcceptedOnceAtItsMuseumGate()
        Dim gate = StartAsGate()
        OnUi(Sub()
                 Dim code = Sell(1, 3, 2, 2)
                 Assert.Equal("با موفقیت ثبت شد." & vbCrLf & "3 نفر", Scan(gate, code))
                 Assert.Equal("1|", Psql("SELECT string_agg(COALESCE(""Used""::text,''),'|' ORDER BY ""MuseumID"") FROM ""Facture_Item"""))
                 Assert.Equal("این بلیط قبلاً باطل شده است!", Scan(gate, code))
             End Sub)
    End Sub

    <Fact>
    Public Sub RefusedCodesShowTheirReason()
        Dim gate = StartAsGate()
        OnUi(Sub()
                 Assert.Equal("بارکد معتبر نمی‌باشد!", Scan(gate, "123456"))
                 Assert.Equal("بارکد معتبر نمی‌باشد!", Scan(gate, "12345678901234567"))
                 Dim otherMuseum = Sell(2, 1)
                 Assert.Equal("این بلیط برای این موزه نیست!", Scan(gate, otherMuseum))
                 Assert.Equal("این بلیط معتبر نمی‌باشد!", Scan(gate, otherMuseum.Substring(0, 12) & "99999"))
                 Dim cancelled = Sell(1, 1)
                 Psql("UPDATE ""Factures"" SET ""Cancel""=1 WHERE ""FactureNumber""=" & cancelled.Substring(12))
                 Assert.Equal("این بلیط باطل شده است!", Scan(gate, cancelled))
                 Dim old = Sell(1, 1)
                 Psql("UPDATE ""Factures"" SET ""FactureDate""=""FactureDate""-10000 WHERE ""FactureNumber""=" & old.Substring(12))
                 Assert.Equal("بلیط منقضی شده است!", Scan(gate, (CLng(old.Substring(0, 8)) - 10000) & old.Substring(8)))
             End Sub)
    End Sub

    <Fact>
    Public Sub CopyCodeCountsEntriesWithoutUsingTheTicket()
        Dim gate = StartAsGate()
        OnUi(Sub()
                 ReceiptUtilities.Company.GroupTicket = False
                 Dim copy = Sell(1, 1)
                 Assert.StartsWith("0", copy)
                 Assert.Equal("با موفقیت ثبت شد." & vbCrLf & "1 نفر", Scan(gate, copy))
                 Assert.Equal("با موفقیت ثبت شد." & vbCrLf & "1 نفر", Scan(gate, copy))
                 Assert.Equal("2|", Psql("SELECT ""UsedNumber"" || '|' || COALESCE(""Used""::text,'') FROM ""Facture_Item"""))
             End Sub)
    End Sub

    <Fact>
    Public Sub ChosenGateMuseumIsReadBackAfterRestart()
        Dim gate = StartAsGate()
        Psql("UPDATE ""Users"" SET ""PlaceAccessIDs""='\x0102'::bytea WHERE ""UserID""=1")
        OnUi(Sub()
                 Using answers As New Dialogs()
                     gate.MuseumComboBox.SelectedValue = CByte(2)
                     gate.ConfirmButton.PerformClick()
                     Assert.Equal({"با موفقیت ثبت شد. "}, answers.Shown)
                 End Using
                 ReceiptUtilities.Company.StoreID = 0
                 Assert.Equal(2, CInt(OpenGate().MuseumComboBox.SelectedValue))
                 Assert.Equal(2, CInt(ReceiptUtilities.Company.StoreID))
             End Sub)
    End Sub
End Class
