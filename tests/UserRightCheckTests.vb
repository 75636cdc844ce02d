Imports System.Net.NetworkInformation
Imports Microsoft.Win32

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
        ' Answer starts the timer so the message box is closed and its text recorded;
        ' RightUser.Ask returns an empty string, so UserCheckRight refuses.
        Answer()
        Assert.False(UserCheckRight())
        Assert.Equal(New String() {"Ketasu_UserMath.dll is broken."}, Msgs)
    End Sub

    <Fact>
    Public Sub UserCodeMatchesOnlyTypeAndAddressOfOneAdapter()
        Dim Lo As NetworkInterface = Nothing
        Dim Other As NetworkInterface = Nothing
        ' Keeps the last loopback adapter and the last other adapter found; the test needs one of
        ' each.
        For Each n As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If n.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Lo = n Else Other = n
        Next
        ' The code matches a type and address pair from one adapter, and fails when the loopback
        ' type is paired with another adapter's address.
        Assert.True(GetUsrCode(Lo.NetworkInterfaceType.ToString(), Lo.GetPhysicalAddress().ToString()))
        Assert.False(GetUsrCode(Lo.NetworkInterfaceType.ToString(), Other.GetPhysicalAddress().ToString()))
    End Sub

    <Fact>
    Public Sub RegistryMarkerCountsOnlyWhenItDecryptsToKetaYes()
        Dim R, S As Boolean
        Dim td As New Simple3Des("<REGISTRY_PASSPHRASE>")
        ' Deleting first makes the absent key the first case; the False argument lets a missing
        ' tree pass without error.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Mnte", False)
        ' CheckRegS1 sets R once the value exists and S only when it decrypts to KetaYes.
        CheckRegS1(R, S)
        Assert.False(R)
        Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Mnte")
        Key.SetValue("Ketas", td.EncryptData("KetaNo"))
        CheckRegS1(R, S)
        Assert.True(R And Not S)
        Key.SetValue("Ketas", td.EncryptData("KetaYes"))
        CheckRegS1(R, S)
        Assert.True(R And S)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Mnte")

        ' CheckRegS2 reads its value from a key under LocalMachine the same way.
        Key = Registry.LocalMachine.CreateSubKey("SOFTWARE\BvupOD")
        Key.DeleteValue("Lfubtv", False)
        CheckRegS2(R, S)
        Assert.False(R)
        Key.SetValue("Lfubtv", td.EncryptData("KetaNo"))
        CheckRegS2(R, S)
        Assert.True(R And Not S)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\BvupOD")
    End Sub

    <Fact>
    Public Sub RollDiceStaysWithinTheTable()
        Dim i As Integer
        For i = 1 To 1000
            ' RollDice(10) stays between 1 and 10 over a thousand draws.
            Assert.InRange(RollDice(10), 1, 10)
        Next
    End Sub
End Class
