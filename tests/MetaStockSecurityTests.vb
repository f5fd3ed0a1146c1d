''' <summary>
''' Tests MetaStockSecurity by writing MetaStock folders to a temporary directory and reading them
''' back. Folder builds MASTER and F&lt;n&gt;.DAT byte by byte with Mbf, and Show flattens each read
''' security into one comparable string. The cases cover 5, 7 and 8 fields per bar, serialization, a
''' folder without MASTER, and zero and negative closes.
''' </summary>
Public Class MetaStockSecurityTests
    Private Shared Function Mbf(ByVal v As Single) As Byte()
        Dim b() As Byte = BitConverter.GetBytes(v)
        ' Zero must be four zero bytes, because ToSingle returns 0 only when the exponent byte is
        ' 0.
        If v = 0 Then Return New Byte(3) {}
        ' Moves the IEEE sign into byte 2's top bit and adds 2 to the exponent, so that 12.5 (IEEE
        ' exponent 130) becomes byte 132, which ToSingle reads as 1.5625 * 2^3.
        Return New Byte() {b(0), b(1), (b(3) And &H80) Or (b(2) And &H7F), ((b(3) And &H7F) * 2 Or b(2) \ 128) + 2}
    End Function

    ' Writes MASTER and F<n>.DAT into a new folder; a security is its name, symbol and bars.
    Private Shared Function Folder(ByVal ParamArray Secs()() As String) As String
        Dim Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim Master(53 * Secs.Length + 52) As Byte
        Master(0) = Secs.Length
        For n As Integer = 1 To Secs.Length
            Dim s() As String = Secs(n - 1), o As Integer = 53 * n, Fields As Integer = s(2).Split(" "c).Length
            ' The first record of Dat stays empty because the reader starts at offset Size, so
            ' s.Length - 2 bars need s.Length - 1 records.
            Dim Size As Integer = 4 * Fields, Dat(Size * (s.Length - 1) - 1) As Byte
            For k As Integer = 2 To s.Length - 1
                Dim f() As String = s(k).Split(" "c)
                For j As Integer = 0 To Fields - 1
                    Mbf(Val(f(j))).CopyTo(Dat, Size * (k - 1) + 4 * j)
                Next
            Next
            File.WriteAllBytes(Path.Combine(Dir, "F" & n & ".DAT"), Dat)
            Master(o) = n : Master(o + 3) = Size : Master(o + 4) = Fields
            Text.Encoding.ASCII.GetBytes(s(0).PadRight(16)).CopyTo(Master, o + 7)
            ' The MASTER dates are the raw date bytes of the first and last bar.
            Array.Copy(Dat, Size, Master, o + 25, 4)
            Array.Copy(Dat, Dat.Length - Size, Master, o + 29, 4)
            Text.Encoding.ASCII.GetBytes(s(1).PadRight(14)).CopyTo(Master, o + 36)
        Next
        File.WriteAllBytes(Path.Combine(Dir, "MASTER"), Master)
        Return Dir
    End Function

    Private Shared Function Show(ByVal MS As MetaStockFLData) As String
        Dim s As String = String.Join("|", MS.Info.Name, MS.Info.Symbol, MS.Info.FirstDate.ToString("yyyyMMdd"), MS.Info.LastDate.ToString("yyyyMMdd"))
        For Each St As StockData In MS.Data
            ' Str puts a space before a non-negative number but none before a negative one, hence
            ' 20240201-2.5.
            s &= St.ReferenceData.ToString("|yyyyMMdd") & Str(St.Close)
        Next
        Return s
    End Function

    <Fact()> Public Sub ReadsTheSecuritiesOfAStoredFolder()
        Dim Sec As New MetaStockSecurity, fs As New MemoryStream, ab As New SoapFormatter
        Sec.AddPath(Folder({"Alpha Corp", "ALP", "1240131 1 2 3 12.5 5 6", "1240201 1 2 3 13.25 5 6"}, {"Beta", "BET", "991231 1 2 7.75 4"}))
        ab.Serialize(fs, Sec)
        fs.Position = 0
        ' MSArray is not serialized, so ReadData must rebuild it.
        Sec = ab.Deserialize(fs)
        Sec.ReadData()
        Assert.Equal(2, Sec.MSArray.Count)
        Assert.Equal("Alpha Corp|ALP|20240131|20240201|20240131 12.5|20240201 13.25", Show(Sec.MSArray(0)))
        Assert.Equal("Beta|BET|19991231|19991231|19991231 7.75", Show(Sec.MSArray(1)))
    End Sub

    <Fact()> Public Sub SkipsAFolderWithNoMasterAndReadsZeroAndNegativeNumbers()
        Dim Sec As New MetaStockSecurity, Dir As String = Folder({"Zero", "Z", "1240131 1 2 3 4 0 6 7", "1240201 1 2 3 4 -2.5 6 7"})
        Sec.AddPath(Directory.CreateDirectory(Path.Combine(Dir, "Empty")).FullName)
        Sec.AddPath(Dir)
        Sec.ReadData()
        Assert.Equal(1, Sec.MSArray.Count)
        Assert.Equal("Zero|Z|20240131|20240201|20240131 0|20240201-2.5", Show(Sec.MSArray(0)))
    End Sub
End Class
