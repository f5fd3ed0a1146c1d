' The header of a security, from its 53-byte MASTER record.
Public Class MSFLInfo
    Public Name As String
    Public Symbol As String
    Public FirstDate As Date
    Public LastDate As Date

    Friend Sub New(ByVal b() As Byte, ByVal o As Integer)
        Name = Encoding.ASCII.GetString(b, o + 7, 16).Trim(" "c, ChrW(0))
        Symbol = Encoding.ASCII.GetString(b, o + 36, 14).Trim(" "c, ChrW(0))
        FirstDate = Msbf.ToDate(b, o + 25)
        LastDate = Msbf.ToDate(b, o + 29)
    End Sub
End Class
