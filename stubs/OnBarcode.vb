' Stand-in for OnBarcode.Barcode.Linear (the vendor's linear barcode library, not served by any
' package registry): a wrapper over ZXing.Net that draws the data as Code 128, the symbology the
' receipt readers (keyboard-wedge scanners) take, with the members PrintDGV and PrintDGVEn use.
Imports System.IO

Namespace OnBarcode.Barcode

    Public Enum UnitOfMeasure
        PIXEL = 0
    End Enum

    Public Enum AlignmentHori
        LEFT = 0
        CENTER = 1
        RIGHT = 2
    End Enum

    Public Enum Rotate
        Rotate0 = 0
    End Enum

    Public Class Linear
        Public Property Data As String = ""
        Public Property UOM As UnitOfMeasure = UnitOfMeasure.PIXEL
        ''' <summary>Narrowest bar width in pixels.</summary>
        Public Property X As Single = 1
        ''' <summary>Bar height in pixels.</summary>
        Public Property Y As Single = 60
        Public Property LeftMargin As Single
        Public Property RightMargin As Single
        Public Property TopMargin As Single
        Public Property BottomMargin As Single
        Public Property BarcodeWidth As Single
        Public Property BarcodeHeight As Single
        Public Property TextMargin As Single
        Public Property Resolution As Integer = 72
        Public Property BarAlignment As AlignmentHori = AlignmentHori.CENTER
        Public Property AutoResize As Boolean
        Public Property ShowText As Boolean
        Public Property Rotate As Rotate = Rotate.Rotate0
        Public Property TextFont As Font = New Font(FontFamily.GenericSansSerif, 10)
        Public Property Format As Imaging.ImageFormat = Imaging.ImageFormat.Png

        Private Function Modules() As Boolean()
            Return New ZXing.OneD.Code128Writer().encode(Data)
        End Function

        ''' <summary>
        ''' Draws full-height bars over the visible area of g, each module a whole number of pixels
        ''' wide (X at least, wider when AutoResize and the area allows), placed by BarAlignment.
        ''' </summary>
        Public Sub drawBarcode(ByVal g As Graphics)
            Dim bars As Boolean() = Modules()
            Dim area As RectangleF = g.VisibleClipBounds
            Dim textHeight As Single = If(ShowText, TextFont.GetHeight(g) + TextMargin, 0)
            Dim w As Single = Math.Max(1, CInt(Math.Floor(X)))
            If AutoResize Then w = Math.Max(w, CSng(Math.Floor((area.Width - LeftMargin - RightMargin) / bars.Length)))
            Dim left As Single = area.Left + LeftMargin
            If BarAlignment = AlignmentHori.CENTER Then left = area.Left + (area.Width - w * bars.Length) / 2
            If BarAlignment = AlignmentHori.RIGHT Then left = area.Right - RightMargin - w * bars.Length
            Dim top As Single = area.Top + TopMargin
            Dim height As Single = area.Height - TopMargin - BottomMargin - textHeight
            For i As Integer = 0 To bars.Length - 1
                If bars(i) Then g.FillRectangle(Brushes.Black, left + i * w, top, w, height)
            Next
            If ShowText Then
                g.DrawString(Data, TextFont, Brushes.Black, New RectangleF(area.Left, top + height + TextMargin, area.Width, textHeight), New StringFormat With {.Alignment = StringAlignment.Center})
            End If
        End Sub

        ''' <summary>
        ''' Writes the bars as an image in Format (X pixels per module, Y high, plus the margins; no
        ''' text) and rewinds the stream so it can be read at once.
        ''' </summary>
        Public Sub drawBarcode(ByVal stream As Stream)
            Dim bars As Boolean() = Modules()
            Dim w As Integer = Math.Max(1, CInt(Math.Floor(X)))
            Using bmp As New Bitmap(CInt(LeftMargin + bars.Length * w + RightMargin), CInt(Math.Max(1, TopMargin + Y + BottomMargin)))
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    For i As Integer = 0 To bars.Length - 1
                        If bars(i) Then g.FillRectangle(Brushes.Black, LeftMargin + i * w, TopMargin, w, Y)
                    Next
                End Using
                bmp.Save(stream, Format)
            End Using
            stream.Position = 0
        End Sub
    End Class

End Namespace
