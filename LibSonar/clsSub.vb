''' <summary>
''' One submission: a work sent to a market. A Dateback at or before Date.FromOADate(0) means no
''' reply yet.
''' </summary>
Public Class clsSub
    Public Property IDCode As Integer
    Public Property WorkID As Integer
    Public Property MarketID As Integer
    Public Property DateSent As Date
    Public Property Dateback As Date
    Public Property Sale As Boolean
    Public Property Published As Boolean
    Public Property Payment As Decimal
    Public Property Comments As String = ""
End Class
