' Stand-in for the licence library Ketasu_UserMath.dll, which is the maker's and can't be had.
' It holds no licence, so it refuses: Ask answers no challenge, the others name nothing and
' User leaves both codes as they are.
Public Class RightUser
    Public Function Ask(ByVal Request As String) As String
        Return ""
    End Function

    Public Function PrName(ByVal Key As String) As String
        Return ""
    End Function

    Public Function CustomerName() As String
        Return ""
    End Function

    Public Function MachineName() As String
        Return ""
    End Function

    Public Sub User(ByVal Key As String, ByRef Code1 As String, ByRef Code2 As String)
    End Sub
End Class
