Partial Public Class TicketOfficeForm
    Inherits Form

#Region "event"
    Private Sub LoadBackgroundImage()
        ' FromFile keeps the file locked. This runs on its own thread, where an uncaught error (a
        ' missing file, or the form already closed) would end the program, so it is logged.
        Try
            Me.BackgroundImage = System.Drawing.Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Image", "1024-768.jpg"))
        Catch ex As Exception
            ex.Source = "LoadBackgroundImage"
            App.ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
#End Region
End Class
