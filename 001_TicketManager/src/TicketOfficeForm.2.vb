Partial Public Class TicketOfficeForm
    Inherits Form

#Region "event"
    Private Sub LoadBackgroundImage()
        ' FromFile keeps the file locked; a missing file throws.
        Me.BackgroundImage = System.Drawing.Image.FromFile(AppDomain.CurrentDomain.BaseDirectory + "Image/1024-768.jpg")
    End Sub
#End Region
End Class
