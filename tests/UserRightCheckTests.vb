Imports System.Net.NetworkInformation

Public Class UserRightCheckTests
    Implements IDisposable

    Public Sub New()
        NewFolder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DropFolder()
    End Sub

    <Fact>
    Public Sub StartIsRefusedByTheStandInLibrary()
        Answer()
        Assert.False(UserCheckRight())
        Assert.Equal(New String() {"Ketasu_UserMath.dll is broken."}, Msgs)
    End Sub
End Class
