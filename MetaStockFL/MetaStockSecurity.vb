' The securities of the MetaStock folders that it holds; only the folders are serialized.
<Serializable()> Public Class MetaStockSecurity
    Private Paths As New ArrayList
    <NonSerialized()> Public MSArray As New ArrayList

    Public Sub AddPath(ByVal Folder As String)
        Paths.Add(Folder)
    End Sub

    ' Reads one MetaStockFLData per security listed in each folder's MASTER file.
    Public Sub ReadData()
        MSArray = New ArrayList
        For Each Folder As String In Paths
            Dim Master As String = Path.Combine(Folder, "MASTER")
            If File.Exists(Master) Then
                Dim b() As Byte = File.ReadAllBytes(Master)
                For r As Integer = 1 To BitConverter.ToInt16(b, 0)
                    MSArray.Add(New MetaStockFLData(Folder, b, r * 53))
                Next
            End If
        Next
    End Sub
End Class
