Imports System.IO

Public Class ChangeAppsetTests
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "changeappset-tests")

    Public Sub New()
        If Directory.Exists(_dir) Then Directory.Delete(_dir, True)
        Directory.CreateDirectory(_dir)
    End Sub

    <Fact>
    Public Sub SettingsFileIsWrappedAndUnwrappedByteExactAndTicketManagerReadsIt()
        Dim original As Byte() = Enumerable.Range(0, 3000).Select(Function(i) CByte((i * 37) Mod 256)).ToArray()
        Dim plain = Path.Combine(_dir, "AppSett.xml")
        Dim wrapped = Path.Combine(_dir, "AppSett.Appset")
        Dim back = Path.Combine(_dir, "back.xml")
        File.WriteAllBytes(plain, original)
        OnUi(Sub()
                 Using form As New ChangeAppset.ChangeAppset1()
                     form.BuildTelsarexFormatFile(plain, wrapped)
                     Assert.Equal({CByte(&H47)}.Concat(original).Concat({CByte(0)}).ToArray(), File.ReadAllBytes(wrapped))
                     form.ReverseFile(wrapped, back)
                 End Using
             End Sub)
        Assert.Equal(original, File.ReadAllBytes(back))
        ' TicketManager unwraps the same file the same way (Appett.ASI -> AppSett.mdb).
        Dim unwrapped = Path.Combine(_dir, "AppSett.mdb")
        App.ReceiptUtilities.CopyWithoutHeader(wrapped, unwrapped)
        Assert.Equal(original, File.ReadAllBytes(unwrapped))
    End Sub

    <Fact>
    Public Sub ConvertingAMissingFileWritesNothing()
        OnUi(Sub()
                 Using form As New ChangeAppset.ChangeAppset1()
                     form.BuildTelsarexFormatFile(Path.Combine(_dir, "none.xml"), Path.Combine(_dir, "none.Appset"))
                     form.ReverseFile(Path.Combine(_dir, "none.Appset"), Path.Combine(_dir, "none.xml"))
                 End Using
             End Sub)
        Assert.Empty(Directory.GetFiles(_dir))
    End Sub
End Class
