Partial Public Class TicketOfficeForm
    Inherits Form

#Region "event"
    Private Sub LoadBackgroundImage()
        ' FromFile keeps the file locked; a missing file throws. This runs on its own thread, where
        ' an uncaught error (a missing file, or GDI+ failing while the UI thread draws) would end
        ' the program, so it is logged.
        Try
            Me.BackgroundImage = System.Drawing.Image.FromFile(AppDomain.CurrentDomain.BaseDirectory + "Image/1024-768.jpg")
        Catch ex As Exception
            ex.Source = "LoadBackgroundImage"
            App.ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
#End Region
End Class
