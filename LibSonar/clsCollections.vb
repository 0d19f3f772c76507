''' <summary>
''' The works of a project, in the order they were added.
''' </summary>
Public Class clsWorks
    Inherits List(Of clsWork)
End Class

''' <summary>
''' The markets of a project, in the order they were added.
''' </summary>
Public Class clsMarkets
    Inherits List(Of clsMarket)
End Class

''' <summary>
''' The submissions of a project, in the order they were added.
''' </summary>
Public Class clsSubs
    Inherits List(Of clsSub)
End Class
