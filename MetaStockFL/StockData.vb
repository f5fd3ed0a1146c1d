' One bar of a security.
Public Class StockData
    Public ReferenceData As Date
    Public Close As Single

    Friend Sub New(ByVal Day As Date, ByVal Close As Single)
        ReferenceData = Day
        Me.Close = Close
    End Sub
End Class
