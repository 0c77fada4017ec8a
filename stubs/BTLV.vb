' Stand-in for BTLV, the tag-length-value builder ParsianPOS uses for its terminal requests (the vendor
' library is not available). Each entry is written as its tag, a 3-digit length and its text value,
' in the order added; an entry whose value is another BTLV's ToString nests it.
Public Class BTLV
    Private ReadOnly _entries As New System.Text.StringBuilder

    Public Sub AddEntry(ByVal tag As String, ByVal value As Object)
        Dim text As String = If(value Is Nothing, "", CStr(value))
        _entries.Append(tag).Append(text.Length.ToString("000")).Append(text)
    End Sub

    Public Overrides Function ToString() As String
        Return _entries.ToString()
    End Function
End Class
