' The numbers of MetaStock files: 4-byte Microsoft Binary Format singles.
Friend Module Msbf
    Function ToSingle(ByVal b() As Byte, ByVal i As Integer) As Single
        If b(i + 3) = 0 Then Return 0
        Dim v As Double = (1 + ((b(i + 2) And &H7F) * 65536 + b(i + 1) * 256 + b(i)) / 8388608) * 2 ^ (b(i + 3) - 129)
        Return If(b(i + 2) > 127, -v, v)
    End Function

    ' A date is held as YYYMMDD, YYY being the year less 1900.
    Function ToDate(ByVal b() As Byte, ByVal i As Integer) As Date
        Dim n As Integer = CInt(ToSingle(b, i))
        Return New Date(1900 + n \ 10000, n \ 100 Mod 100, n Mod 100)
    End Function
End Module
