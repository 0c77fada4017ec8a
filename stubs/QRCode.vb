' Stand-in for ThoughtWorks.QRCode.Codec.QRCodeEncoder (the ThoughtWorks QR code library, not served
' by any package registry): a wrapper over QRCoder with the members ReceiptUtilities.CreateQrCode
' uses. QRCoder picks the encoding mode itself, so QRCodeEncodeMode is kept but not forced.
Imports QRCoder

Namespace ThoughtWorks.QRCode.Codec

    Public Class QRCodeEncoder
        Public Enum ENCODE_MODE
            ALPHA_NUMERIC
            NUMERIC
            [BYTE]
        End Enum

        Public Enum ERROR_CORRECTION
            L
            M
            Q
            H
        End Enum

        Public Property QRCodeEncodeMode As ENCODE_MODE = ENCODE_MODE.BYTE
        Public Property QRCodeErrorCorrect As ERROR_CORRECTION = ERROR_CORRECTION.M
        ''' <summary>Pixels per module.</summary>
        Public Property QRCodeScale As Integer = 4
        ''' <summary>Symbol version 1 to 40; 0 lets the encoder choose.</summary>
        Public Property QRCodeVersion As Integer = 7

        Public Function Encode(ByVal content As String) As Bitmap
            Dim level As QRCodeGenerator.ECCLevel = CType([Enum].Parse(GetType(QRCodeGenerator.ECCLevel), QRCodeErrorCorrect.ToString()), QRCodeGenerator.ECCLevel)
            Using generator As New QRCodeGenerator()
                Dim data As QRCodeData = generator.CreateQrCode(content, level, False, False, QRCodeGenerator.EciMode.Default, If(QRCodeVersion = 0, -1, QRCodeVersion))
                Return New QRCoder.QRCode(data).GetGraphic(QRCodeScale)
            End Using
        End Function
    End Class

End Namespace
