''' <summary>
''' One work (story, novel) of a project.
''' </summary>
Public Class clsWork
    Public Property IDCode As Integer
    Public Property Title As String = ""
    Public Property Words As String = ""
    Public Property Genre As String = ""
    Public Property Comments As String = ""
    Public Property Description As String = ""
    Public Property Filename As String = ""
    Public Property ImageFile As String = ""
    Public Property Trunked As Boolean
    ''' <summary>
    ''' The project the work was added to; EverSold and EverPublished look at its submissions.
    ''' </summary>
    Friend Project As clsProject

    Public ReadOnly Property EverSold() As Boolean
        Get
            Return Project IsNot Nothing AndAlso Project.Subs.Exists(Function(S) S.WorkID = IDCode AndAlso S.Sale)
        End Get
    End Property

    Public ReadOnly Property EverPublished() As Boolean
        Get
            Return Project IsNot Nothing AndAlso Project.Subs.Exists(Function(S) S.WorkID = IDCode AndAlso S.Published)
        End Get
    End Property
End Class
