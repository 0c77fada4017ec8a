' The database calls of DatabaseHelper against the PostgreSQL database create-db.sh makes (served
' through the SQL Server stand-in), each checked by the rows it leaves.
Imports System.IO
Imports App
Imports TicketManager

Public Class SqlTests
    Public Sub New()
        ResetAll()
        ReceiptUtilities.CopyWithoutHeader(Path.Combine(BinDir, "Appett.ASI"), Path.Combine(BinDir, "AppSett.mdb"))
        DatabaseHelper.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\AppSett.mdb;Persist Security Info=True;Jet OLEDB:Database Password='x'"
        Assert.True(DatabaseHelper.LoadSettings())
        File.Delete(Path.Combine(BinDir, "AppSett.mdb"))
    End Sub

    Private Function Rows(sql As String) As DataRowCollection
        Return CType(DatabaseHelper.ExecuteQuery(sql, True), DataTable).Rows
    End Function

    <Fact>
    Public Sub ExecuteQuery_WritesAndReadsWithSqlServerTypes()
        Assert.True(DatabaseHelper.ExecuteQuery("Update Rolls SET ItemIDs=',8,' WHERE RollID=2", False), DatabaseHelper.MessageText)
        Dim roll = Rows("SELECT * FROM Rolls WHERE Active=1 ORDER BY RollID")(1)
        Assert.Equal(",8,", roll("ItemIDs"))
        Assert.IsType(Of Byte)(roll("RollID"))
        Assert.IsType(Of Boolean)(roll("Active"))
        Assert.Null(DatabaseHelper.ExecuteQuery("SELECT NoSuchColumn FROM Rolls", True))
        Assert.Contains("NoSuchColumn".ToLower(), DatabaseHelper.MessageText.ToLower())
    End Sub

    <Fact>
    Public Sub GetPersianDate_ReadsTheServerDate()
        Dim pc As New Globalization.PersianCalendar, now = DateTime.Now
        Dim d = DatabaseHelper.GetPersianDate()
        Assert.Equal({pc.GetYear(now), pc.GetMonth(now), pc.GetDayOfMonth(now)}, {CInt(d.Year), CInt(d.Month), CInt(d.Day)})
        Assert.Equal(DatabaseHelper.PersianWeekDayNames((now.DayOfWeek + 1) Mod 7), d.DayName)
        Assert.Equal(12, d.BarcodeText.Length)
        Assert.StartsWith(d.Year & d.Month & d.Day, d.BarcodeText)
    End Sub

    ''' <summary>SaveFacture as SaveOrder calls it (through SaveInvoice): numbered per day, one item per line, payment split out; a second save of the same invoice keeps its number.</summary>
    <Fact>
    Public Sub SaveInvoice_StoresTheFactureAndItsItems()
        Dim inv As New ReceiptUtilities.Invoice With {.Method = ReceiptUtilities.PaymentMethod.Counter, .Amount = 0,
            .Lines = {New ReceiptUtilities.OrderLine With {.Id = 1, .UnitPrice = 500000, .Quantity = 2, .Discount = 50000}},
            .Payment = New ReceiptUtilities.PaymentInfo With {.MethodCode = 1, .Serial = 900000, .Description = "RRN1", .Timestamp = 6037991234567890}}
        Dim other As New ReceiptUtilities.Invoice With {.Lines = inv.Lines, .Payment = inv.Payment}
        Assert.Null(DatabaseHelper.SaveInvoice(inv))
        Assert.Null(DatabaseHelper.SaveInvoice(other))
        Dim today = DatabaseHelper.GetPersianDate()
        Assert.Equal({1, CInt(today.Year & today.Month & today.Day), 2}, {inv.Number, inv.DateCode, other.Number})
        Dim f = Rows("SELECT * FROM Factures WHERE FactureNumber=1")(0)
        Assert.Equal({inv.Token.ToString(), "1", "900000", "RRN1", "6037991234567890", "2"},
                     {f("FactureID").ToString(), f("PayBillTypeID").ToString(), f("Payment").ToString(), f("RRN").ToString(), f("CustomerPan").ToString(), f("Number").ToString()})
        Dim item = Rows("SELECT * FROM Facture_Item WHERE CONVERT(varchar(50),FactureID)='" & inv.Token.ToString() & "'")
        Assert.Equal({1, 500000, 2, 50000}, {CInt(item(0)("MuseumID")), CInt(item(0)("Price")), CInt(item(0)("Number")), CInt(item(0)("Discount"))})
        inv.Payment.MethodCode = 2
        Assert.Null(DatabaseHelper.SaveInvoice(inv))
        Assert.Equal(1, inv.Number)
        Assert.Equal(1, Rows("SELECT * FROM Facture_Item WHERE CONVERT(varchar(50),FactureID)='" & inv.Token.ToString() & "'").Count)
        Assert.Equal(1, Rows("SELECT F.FactureID FROM Factures AS F WHERE F.PayBillTypeID=2 AND F.FactureID in (select FactureID from Facture_Archive group by FactureID HAVING COUNT(Facture_Archive.FactureID)>1)").Count)
    End Sub

    <Fact>
    Public Sub UserPassword_IsCheckedAndChanged()
        Assert.Equal(",8,9,10,11,13,16,18,", DatabaseHelper.GetUserByPassword("2222", 2).Rows(0)("ItemIDs"))
        Assert.Equal(0, DatabaseHelper.GetUserByPassword("2222", 3).Rows.Count)
        Assert.True(DatabaseHelper.UpdateUserPassword("5555", 2, 5))
        Assert.Equal(0, DatabaseHelper.GetUserByPassword("2222", 2).Rows.Count)
        Assert.Equal(2, DatabaseHelper.GetUserByPassword("5555", 5).Rows(0)("UserID"))
    End Sub

    <Fact>
    Public Sub InsertCustomer_AddsThenEdits()
        Dim add = Function(customerCode As Integer, name As String) CType(DatabaseHelper.InsertCustomer(name, "021555", 9121234567UL, "Tehran", "", "", "", "", "", "", "", 10, Nothing,
                True, False, False, False, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, customerCode, 30, "", "", 0, 0, "", 0, "", 1, 0, 0), DataTable)
        Dim code = CInt(add(-1, "Ali").Rows(0)("CustomerCode"))
        Dim edited = add(code, "Reza")
        Assert.Equal("Reza", edited.Rows(edited.Rows.Count - 1)("FullName"))
        Dim c = Rows("SELECT * FROM Customers")
        Assert.Equal({"1", "Reza", "9121234567", "True", DatabaseHelper.FactureDate.ToString()},
                     {c.Count.ToString(), c(0)("FullName").ToString(), c(0)("Mobile").ToString(), c(0)("Sex").ToString(), c(0)("RegistrationDate").ToString()})
    End Sub

    <Fact>
    Public Sub SaveMuseumAndKiosk_AddThenEdit()
        Dim save = Function(id As Integer, topic As String) DatabaseHelper.SaveMuseum(topic, "Palace", "", 300000UL, 900000UL, New Bitmap(4, 3), True, False, False, False,
                140501010101UL, 2, "d", Nothing, Nothing, True, -1D, 30, id, 0, 0)
        Assert.True(save(0, "کاخ"))
        Assert.True(save(2, "کاخ گلستان"))
        Dim m = Rows("SELECT * FROM Museums WHERE MuseumID=2")(0)
        Assert.Equal({"کاخ گلستان", "300000", "140501010101", "30", "True"}, {m("Topic").ToString(), m("Price").ToString(), m("LastUpdate").ToString(), m("Interval_Time").ToString(), m("Active").ToString()})
        Assert.Equal(4, Image.FromStream(New MemoryStream(CType(m("Image"), Byte()))).Width)
        Assert.True(DatabaseHelper.SaveKiosk("K1", "pc1", "Hall", "127.0.0.1", True, {1}))
        Assert.True(DatabaseHelper.SaveKiosk("K2", "pc1", "Hall", "127.0.0.1", False, {4}, 1))
        Dim k = Rows("SELECT * FROM Kiosks")(0)
        Assert.Equal({"K2", "False", "4"}, {k("InstanceName").ToString(), k("Active").ToString(), CType(k("Settings"), Byte())(0).ToString()})
    End Sub

    <Fact>
    Public Sub SaveAppSettings_IsReadBackByLoadAppSettings()
        With ReceiptUtilities.Company
            .OwnerName = "Owner" : .MuseumName = "Museum" : .Website = "site" : .HeaderMessage = "Welcome" : .Sequence = 20
            .TopMargin = 7 : .Margin = 300 : .Copies = 2 : .ShowSellerName = True : .LogoImage = New Bitmap(8, 8)
        End With
        Assert.True(DatabaseHelper.SaveAppSettings(), DatabaseHelper.MessageText)
        ReceiptUtilities.Company = Nothing
        Assert.True(DatabaseHelper.LoadAppSettings(), DatabaseHelper.MessageText)
        With ReceiptUtilities.Company
            Assert.Equal({"Owner", "Museum", "site", "Welcome"}, {.OwnerName, .MuseumName, .Website, .HeaderMessage})
            Assert.Equal({20, 7, 300, 2}, {.Sequence, CInt(.TopMargin), CInt(.Margin), .Copies})
            Assert.True(.ShowSellerName And Not .ShowCustomer)
            Assert.Equal(500, .LogoImage.Width)
        End With
    End Sub

    ''' <summary>The manager grids' save: added, changed and deleted rows of a SELECT * table are written back.</summary>
    <Fact>
    Public Sub UpdateTable_WritesGridChanges()
        Dim users = CType(DatabaseHelper.ExecuteQuery("Select * FROM Users", True), DataTable)
        users.Rows(1)("FullName") = "Seller 2"
        users.Rows(0).Delete()
        users.Rows.Add(Nothing, "New manager", Nothing, CByte(3))
        Assert.True(DatabaseHelper.UpdateTable(users, "Select * FROM Users"))
        Dim names = Rows("SELECT FullName,RollID FROM Users ORDER BY UserID").Cast(Of DataRow).Select(Function(r) r(0) & "/" & r(1))
        Assert.Equal({"Seller 2/2", "مدیر/3", "New manager/3"}, names)
    End Sub
End Class
