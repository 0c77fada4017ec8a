' Customers: AddCustomer, SelectCustomer and SelectFactures reached the program's way,
' from the booth (clerk 2222) and the manager's customers tab (3333); rows are read back from PostgreSQL.
Imports System.Reflection
Imports App
Imports TicketManager

Public Class CustomerTests
    ' The booth open all day (the Settings blob, as BoothTests has it) selling museum 1 as its entrance;
    ' Sara (code 1) and Reza (code 77) share the other phone 02199990000.
    Private Const Customers As String = "UPDATE ""Settings"" SET ""Settings""='\x011e03059f0000'::bytea; UPDATE ""Museums"" SET ""Primary""=1, ""Price""=100000; " &
        "INSERT INTO ""Customers"" (""FullName"",""Phone"",""Mobile"",""Address"",""ElseTels"",""DiscountPercent"") VALUES ('Sara Ahmadi','02155551234','9121234567','Tehran Valiasr 12','02166661111,02199990000',15); " &
        "INSERT INTO ""Customers"" (""CustomerCode"",""FullName"",""Phone"",""Mobile"",""Address"",""ElseTels"",""DiscountPercent"") VALUES (77,'Reza Karimi','02133334444','9351112233','Karaj','02199990000',5);"

    Public Sub New()
        ResetAll()
        Psql(Customers)
    End Sub

    Private Shared Sub CloseAll()
        Forms.Main.Close()
        Forms.Login.Dispose()
    End Sub

    ''' <summary>Raises a control's protected On* event method, as a user's click, key or focus change does.</summary>
    Private Shared Sub Raise(target As Control, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' An answer run after the Dialogs timer's tick returns: Mono's timer does not tick again inside
    ''' its own handler, so message boxes the answer opens are then answered too.
    ''' </summary>
    Private Shared Function Later(answer As Action(Of Form)) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(Sub() answer(f))
    End Function

    ''' <summary>Runs the body on the booth screen; answers are queued for the dialogs it opens.</summary>
    Private Shared Function AtBooth(body As Action(Of TicketOfficeForm), ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim shown As List(Of String) = Nothing
        OnUi(Sub()
                 StartAs(2, "2222")
                 Try
                     Using d As New Dialogs(answers.Select(AddressOf Later).ToArray())
                         body(Forms.TicketOfficeForm)
                         shown = d.Shown
                     End Using
                 Finally
                     CloseAll()
                 End Try
             End Sub)
        Return shown
    End Function

    ''' <summary>Picks the customer whose row holds this text in the booth's customer picker.</summary>
    Private Shared Function Pick(name As String) As Action(Of Form)
        Return Sub(f)
                   Dim s = DirectCast(f, SelectCustomer)
                   Raise(s.CustomerGrid, "OnCellClick", New DataGridViewCellEventArgs(s.FullNameColumn.Index, s.CustomerGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(s.FullNameColumn.Index).Value) = name).Index))
               End Sub
    End Function

    <Fact>
    Public Sub BoothAddSavesTheCustomerWithTwoOtherPhonesAndMakesItTheSaleCustomer()
        Psql("DELETE FROM ""Customers""")
        Dim shown = AtBooth(Sub(b)
                                b.CommandButton11.PerformClick()
                                Assert.Equal("Neda Rahimi", b.CustomerNameLabel.Text)
                            End Sub,
                            Sub(f)
                                Dim a = DirectCast(f, AddCustomer)
                                a.FirstNameTextBox.Text = "Neda Rahimi" : a.MobileTextBox.Text = "09121234567" : a.PhoneTextBox.Text = "02155551234"
                                a.AddressTextBox.Text = "Tehran" : a.DiscountNumeric.Value = 10
                                a.TelNumbersGrid.Rows.Add("02177771111") : a.TelNumbersGrid.Rows.Add("02188882222")
                                a.SaveButton.PerformClick()
                            End Sub)
        Assert.Equal({"AddCustomer", "با موفقیت ثبت شد."}, shown)
        Assert.Equal("Neda Rahimi|02155551234|9121234567|Tehran|02177771111,02188882222|10", Psql("SELECT ""FullName""||'|'||""Phone""||'|'||""Mobile""||'|'||""Address""||'|'||""ElseTels""||'|'||""DiscountPercent"" FROM ""Customers"""))
        Assert.Equal(CInt(Psql("SELECT ""CustomerCode"" FROM ""Customers""")), ReceiptUtilities.CurrentCustomer.Age)
        Assert.Equal(10, ReceiptUtilities.CurrentCustomer.Points)
    End Sub

    <Fact>
    Public Sub TypingAKnownPhoneOrMobileLoadsItsCustomerOrOpensThePickerForSeveral()
        Dim loaded As New List(Of String)
        ' A number starting 09 is typed into the mobile box, as entered (stored without the 0).
        Dim phoneTyped = Function(phone As String) As Action(Of Form)
                             Return Sub(f)
                                        Dim a = DirectCast(f, AddCustomer)
                                        Dim box = If(phone.StartsWith("09"), a.MobileTextBox, a.PhoneTextBox)
                                        box.Text = phone
                                        Raise(box, "OnValidated", EventArgs.Empty)
                                        loaded.Add(a.CustomerCodeTextBox.Text & "|" & a.FirstNameTextBox.Text & "|" & a.MobileTextBox.Text & "|" & a.TelNumbersGrid.RowCount)
                                        a.Close()
                                    End Sub
                         End Function
        Dim shown = AtBooth(Sub(b)
                                b.CommandButton11.PerformClick()
                                b.CommandButton11.PerformClick()
                                b.CommandButton11.PerformClick()
                            End Sub, phoneTyped("02166661111"), Press("Yes"), phoneTyped("02199990000"), Press("Yes"), Pick("Reza Karimi"), phoneTyped("09121234567"), Press("Yes"))
        Assert.Equal({"1|Sara Ahmadi|09121234567|3", "77|Reza Karimi|09351112233|2", "1|Sara Ahmadi|09121234567|3"}, loaded)
        Assert.Equal({"AddCustomer", "این شماره تلفن قبلاً برای مشترک شماره 1" & vbCrLf & " آیا می‌خواهید اطلاعات این مشترک بارگزاری شود؟",
                      "AddCustomer", "این شماره تلفن قبلاً برای چند مشترک ثبت شده است " & vbCrLf & " آیا باز هم می‌خواهید از بین آنها انتخاب کنید؟", "SelectCustomer",
                      "AddCustomer", "این شماره تلفن قبلاً برای مشترک شماره 1" & vbCrLf & " آیا می‌خواهید اطلاعات این مشترک بارگزاری شود؟"}, shown)
    End Sub

    <Fact>
    Public Sub BoothEditOfALoadedCustomerKeepsItsCategory()
        Psql("UPDATE ""Customers"" SET ""CustomerCategoryID""=1 WHERE ""CustomerCode""=1")
        AtBooth(Sub(b) b.CommandButton11.PerformClick(),
                Sub(f)
                    Dim a = DirectCast(f, AddCustomer)
                    a.PhoneTextBox.Text = "02155551234"
                    Raise(a.PhoneTextBox, "OnValidated", EventArgs.Empty)
                    a.AddressTextBox.Text = "Karaj"
                    a.SaveButton.PerformClick()
                End Sub, Press("Yes"))
        Assert.Equal("Karaj|1", Psql("SELECT ""Address""||'|'||""CustomerCategoryID"" FROM ""Customers"" WHERE ""CustomerCode""=1"))
    End Sub

    <Fact>
    Public Sub ManagerEditLoadsTheCustomerAndSavesTheChangesKeepingTheRest()
        Dim loaded As String = Nothing
        OnUi(Sub()
                 StartAs(3, "3333")
                 Try
                     Dim mf = Forms.ManagerForm
                     mf.MainTabs.SelectedTab = mf.Tab_Customer
                     Using d As New Dialogs(Later(Sub(f)
                                                Dim a = DirectCast(f, AddCustomer)
                                                loaded = a.Text & "|" & a.FirstNameTextBox.Text & "|" & a.MobileTextBox.Text & "|" & a.DiscountNumeric.Value & "|" & a.TelNumbersGrid.RowCount
                                                a.AddressTextBox.Text = "Karaj"
                                                Raise(a.TelNumbersGrid, "OnCellContentClick", New DataGridViewCellEventArgs(a.DeleteButtonColumn.Index, 0))
                                                a.SaveButton.PerformClick()
                                            End Sub))
                         Dim row = mf.DGV_Customer.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(mf.CustomerCodeColumn.Index).Value) = 1).Index
                         Raise(mf.DGV_Customer, "OnCellContentClick", New DataGridViewCellEventArgs(mf.EditCustomerButtonColumn.Index, row))
                         Assert.Equal({"AddCustomer", "با موفقیت ثبت شد."}, d.Shown)
                     End Using
                 Finally
                     CloseAll()
                 End Try
             End Sub)
        Assert.Equal("ویرایش مشترک|Sara Ahmadi|09121234567|15|3", loaded)
        Assert.Equal("Sara Ahmadi|02155551234|9121234567|Karaj|02199990000|15", Psql("SELECT ""FullName""||'|'||""Phone""||'|'||""Mobile""||'|'||""Address""||'|'||""ElseTels""||'|'||""DiscountPercent"" FROM ""Customers"" WHERE ""CustomerCode""=1"))
    End Sub

    <Fact>
    Public Sub PickedAtTheBoothTheSaleCarriesTheCustomerAndItsDiscount()
        Dim found As Integer
        Dim shown = AtBooth(Sub(b)
                                b.CommandButton9.PerformClick()
                                Assert.Equal("Sara Ahmadi", b.CustomerNameLabel.Text)
                                b.CommandButton5.PerformClick()
                            End Sub,
                            Sub(f)
                                Dim s = DirectCast(f, SelectCustomer)
                                s.SearchCustomerTextBox.Text = "5555"
                                s.SearchCustomerButton.PerformClick()
                                found = s.CustomerGrid.RowCount
                                Pick("Sara Ahmadi")(f)
                            End Sub,
                            Sub(f) DirectCast(f, SetPayBill).SaveButton.PerformClick())
        Assert.Equal(1, found)
        Assert.Equal({"SelectCustomer", "SetPayBill"}, shown.Take(2))
        Assert.Equal("1|15|85000", Psql("SELECT C.""CustomerCode""||'|'||F.""Discount""::int||'|'||F.""Payment"" FROM ""Factures"" F JOIN ""Customers"" C USING (""CustomerID"")"))
    End Sub

    <Fact>
    Public Sub PickerSearchesEachFieldAndReturnsACustomerAddedFromIt()
        Dim found As New List(Of String)
        AtBooth(Sub(b) b.CommandButton9.PerformClick(),
                Sub(f)
                    Dim s = DirectCast(f, SelectCustomer)
                    For Each term In {"Reza", "3333", "9121", "Karaj", "77"}
                        s.SearchCustomerTextBox.Text = term
                        Raise(s.SearchCustomerTextBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                        found.Add(String.Join(",", s.CustomerGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(s.CustomerCodeColumn.Index).Value)))
                    Next
                    Raise(s.AddButton, "OnClick", EventArgs.Empty)
                End Sub,
                Sub(f)
                    Dim a = DirectCast(f, AddCustomer)
                    a.FirstNameTextBox.Text = "Neda Rahimi" : a.MobileTextBox.Text = "09125556677" : a.AddressTextBox.Text = "Qom" : a.DiscountNumeric.Value = 20
                    a.SaveButton.PerformClick()
                End Sub)
        Assert.Equal({"77", "77", "1", "77", "77"}, found)
        Assert.Equal("Neda Rahimi", ReceiptUtilities.CurrentCustomer.Name)
        Assert.Equal(20, ReceiptUtilities.CurrentCustomer.Points)
        Assert.Equal("Neda Rahimi", Psql("SELECT ""FullName"" FROM ""Customers"" WHERE ""CustomerCode""=" & ReceiptUtilities.CurrentCustomer.Age))
    End Sub

    <Fact>
    Public Sub HistoryListsTheCustomersTicketsAndOpensOne()
        For Each t In {"1,1", "2,1", "3,77"}
            Dim n = t.Split(","c)
            Psql("INSERT INTO ""Factures"" (""FactureID"",""FactureNumber"",""FactureDate"",""FactureTime"",""FactureTypeID"",""CashierID_KioskID"",""CustomerCategoryID"",""PayBillTypeID"",""Payment"",""Foreign"",""Number"",""CustomerID"") " &
                 "SELECT '00000000-0000-0000-0000-00000000000" & n(0) & "'," & n(0) & ",14050101,93" & n(0) & ",1,2,0,1,100000,0,1,""CustomerID"" FROM ""Customers"" WHERE ""CustomerCode""=" & n(1) & "; " &
                 "INSERT INTO ""Facture_Item"" (""FactureID"",""MuseumID"",""Price"",""Discount"",""Number"") VALUES ('00000000-0000-0000-0000-00000000000" & n(0) & "',1,100000,0,1)")
        Next
        Dim numbers As String = Nothing, items As Integer
        AtBooth(Sub(b)
                    b.CommandButton9.PerformClick()
                    b.CommandButton10.PerformClick()
                End Sub, Pick("Sara Ahmadi"),
                Sub(f)
                    Dim s = DirectCast(f, SelectFactures)
                    numbers = String.Join(",", s.CustomerGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(s.FactureNumberColumn.Index).Value))
                    Raise(s.CustomerGrid, "OnCellClick", New DataGridViewCellEventArgs(s.FactureNumberColumn.Index, 1))
                    s.Close()
                End Sub,
                Sub(f)
                    items = DirectCast(f, SelectedFacture).DGVFactureItem.RowCount
                    f.Close()
                End Sub)
        Assert.Equal("1,2", numbers)
        Assert.Equal(1, items)
    End Sub

    <Fact>
    Public Sub SaveRefusesNonNumericPhonesAndMissingOrShortFields()
        Dim letterHandled As Boolean, cellAfter As Object = Nothing
        Dim shown = AtBooth(Sub(b) b.CommandButton11.PerformClick(),
                            Sub(f)
                                Dim a = DirectCast(f, AddCustomer)
                                For Each c In {"|0912abc4567|021||Tehran", "|09125556677|021-55|x|Tehran", "|09125556677|||Tehran", "|||Neda|Tehran", "|0912123||Neda|Tehran", "|09125556677||Neda|"}
                                    Dim v = c.Split("|"c)
                                    a.MobileTextBox.Text = v(1) : a.PhoneTextBox.Text = v(2) : a.FirstNameTextBox.Text = v(3) : a.AddressTextBox.Text = v(4)
                                    a.SaveButton.PerformClick()
                                Next
                                Dim k As New KeyPressEventArgs("a"c)
                                Raise(a.MobileTextBox, "OnKeyPress", k)
                                letterHandled = k.Handled
                                a.TelNumbersGrid.Rows.Add("02177771111")
                                a.TelNumbersGrid.CurrentCell = a.TelNumbersGrid.Rows(0).Cells(a.DescriptionColumn.Index)
                                a.TelNumbersGrid.BeginEdit(True)
                                a.TelNumbersGrid.EditingControl.Text = "0217a"
                                a.TelNumbersGrid.EndEdit()
                                cellAfter = a.TelNumbersGrid.Rows(0).Cells(a.DescriptionColumn.Index).Value
                                a.Close()
                            End Sub)
        Assert.Equal({"AddCustomer", "تلفن همراه عدد نیست!", "تلفن عدد نیست!", "لطفاً نام مشترک را وارد کنید!", "تلفن ثابت یا همراه را وارد کنید!",
                      "تعداد ارقام تلفن همراه صحیح نیست!", "آدرس را وارد کنید!", "تلفن عدد نیست!"}, shown)
        Assert.True(letterHandled)
        Assert.Equal("", cellAfter)
        Assert.Equal("2", Psql("SELECT count(*) FROM ""Customers"""))
    End Sub
End Class
