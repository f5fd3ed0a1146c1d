' A security: its MASTER record and its bars from F<n>.DAT.
Public Class MetaStockFLData
    Public Info As MSFLInfo
    Public Data As New ArrayList

    Friend Sub New(ByVal Folder As String, ByVal Master() As Byte, ByVal o As Integer)
        Info = New MSFLInfo(Master, o)
        Dim d() As Byte = File.ReadAllBytes(Path.Combine(Folder, "F" & Master(o) & ".DAT"))
        Dim Size As Integer = Master(o + 3)
        Dim Fields As Integer = Master(o + 4)
        ' The close is the fifth field, but the fourth of 5 (no open) and the sixth of 8 (with time).
        Dim CloseAt As Integer = 4 * If(Fields = 5, 3, If(Fields = 8, 5, 4))
        For p As Integer = Size To d.Length - Size Step Size
            Data.Add(New StockData(Msbf.ToDate(d, p), Msbf.ToSingle(d, p + CloseAt)))
        Next
    End Sub
End Class
