''' <summary>
''' One market (magazine, publisher) of a project.
''' </summary>
Public Class clsMarket
    Public Property IDCode As Integer
    Public Property Title As String = ""
    Public Property Editor As String = ""
    Public Property Email As String = ""
    Public Property Fax As String = ""
    Public Property Phone As String = ""
    Public Property URL As String = ""
    Public Property Comments As String = ""
    Public Property Guidelines As String = ""
    Public Property LastUpdated As Date
    ''' <summary>
    ''' Shown after the title in lists, such as " *" for a market with a submission still out.
    ''' </summary>
    Public Property Suffix As String = ""
    Private mvarAddress() As String = {"", "", "", ""}

    ''' <summary>
    ''' Address lines 1 to 4.
    ''' </summary>
    Public Property Address(ByVal Index As Integer) As String
        Get
            Return mvarAddress(Index - 1)
        End Get
        Set(ByVal value As String)
            mvarAddress(Index - 1) = value
        End Set
    End Property

    Public ReadOnly Property TitleSpecial() As String
        Get
            Return Title & Suffix
        End Get
    End Property
End Class
