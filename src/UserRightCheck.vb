' Decides whether the program may run by checking a companion licensing library, the machine's
' network adapters and two encrypted registry markers. At the first failed check it shows a
' message in English or Japanese, according to the English flag, and returns False. UserCheckRight
' drives the flow: a random challenge and reply check via RollDice, then a program-name check,
' then a match of the library's user codes against a local adapter via GetUsrCode. Last come the
' registry markers: CheckRegS1 and CheckRegS2 read them, and MakeRegS2 and MakeRegS1 write them
' only when both keys are absent, after which both are read again.
Option Strict Off
Option Explicit On

Imports System.Management
Imports Ketasu_UserMath

Module UserRightCheck
    Public RUser As RightUser
    ''' <summary>
    ''' Slot 0 of Request and Reply is never filled or read, because RollDice(10) only returns 1 to
    ''' 10.
    ''' </summary>
    Dim Request(10) As String
    Dim Reply(10) As String
    Dim StrValue As String
    Dim UserName As String
    Dim MachineName As String

    Public Function UserCheckRight() As Boolean

        Request(1) = "ABCDEFG"
        Request(2) = "EGEKREL"
        Request(3) = "KFWEMFDIOPGUOPO"
        Request(4) = "468539ERE0372"
        Request(5) = "KGMFL4URJGMV"
        Request(6) = "JRTLTPFUIDEHRKF"
        Request(7) = "FLDDOERRJFBV"
        Request(8) = "SFDFKFGERUEIEO"
        Request(9) = "POUYTEEHJKBXC"
        Request(10) = "ZCCVBNKLHDSERTUY"

        Reply(1) = "183746FJFHE84"
        Reply(2) = "KJHGFDNVCU"
        Reply(3) = "RRTBT5678934"
        Reply(4) = "GHJMNFRRERE"
        Reply(5) = "HFERPTKV83KFG"
        Reply(6) = "MXBEELEUT9"
        Reply(7) = "383JKMTGF0EP"
        Reply(8) = "DFKJRTI40TRIG"
        Reply(9) = "RLJKWRFGOFD"
        Reply(10) = "49RTIFLBKSGTE335"

        ' A fresh RightUser replaces the shared RUser on every call, so later callers of RUser see
        ' the instance from the latest check.
        RUser = New RightUser()

        Try
            Dim i As Integer
            Dim RegR1 As Boolean
            Dim RegS1 As Boolean
            Dim RegR2 As Boolean
            Dim RegS2 As Boolean

            Dim Ucode1 As String
            Dim Ucode2 As String

            ' Only one of the ten challenge pairs is tested per run, chosen at random.
            i = RollDice(10)

            ' The library passes only if its answer to the chosen challenge equals the paired
            ' entry in Reply at the same index.
            If Reply(i) <> RUser.Ask(Request(i)) Then
                If English Then
                    MsgBox("Ketasu_UserMath.dll is broken.")
                Else
                    MsgBox("正常なKetasu_UserMath.dllファイルがありません。")
                End If
                Return False
            End If

            If RUser.PrName("プログラム名") <> "桁数変換" Then
                If English Then
                    MsgBox("Ketasu_UserMath.dll is for defferent program.")
                Else
                    MsgBox("桁数変換用のKetasu_UserMath.dllファイルではありません。")
                End If
                Return False
            End If


            UserName = RUser.CustomerName()
            MachineName = RUser.MachineName()
            ' These initial texts are passed to RUser.User, and GetUsrCode compares whatever
            ' Ucode1 and Ucode2 hold after that call.
            Ucode1 = "UserCode1"
            Ucode2 = "UserCode2"
            RUser.User("あなたは誰", Ucode1, Ucode2)
            If Not GetUsrCode(Ucode1, Ucode2) Then
                If English Then
                    MsgBox("This License is not for this Computer.")
                Else
                    MsgBox("このパソコンのライセンスではありません。")
                End If
                Return False
            End If


            CheckRegS1(RegR1, RegS1)
            CheckRegS2(RegR2, RegS2)
            ' Markers are written only when neither key exists; if exactly one exists, nothing is
            ' written and only the existing one is judged below.
            If Not RegR1 And Not RegR2 Then
                ' S2 is written before S1, so if writing S1 fails, the S2 key remains from this
                ' attempt.
                If Not MakeRegS2() Then
                    If English Then
                        MsgBox("Can't write in Registory S2.")
                    Else
                        MsgBox("レジストリＳ２に書き込めません。")
                    End If
                    Return False
                End If

                If Not MakeRegS1() Then
                    If English Then
                        MsgBox("Can't write in Registory S1.")
                    Else
                        MsgBox("レジストリＳ１に書き込めません。")
                    End If
                    Return False
                End If
                CheckRegS1(RegR1, RegS1)
                CheckRegS2(RegR2, RegS2)
            End If
            ' Fails when a key exists but its value does not decrypt to the marker text; a key
            ' that is absent does not fail here.
            If (RegR1 And Not RegS1) Or (RegR2 And Not RegS2) Then
                If English Then
                    MsgBox("License is moved out of This Computer.")
                Else
                    MsgBox("このパソコンからライセンスが外されました。")
                End If
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' One random byte (0 to 255) is reduced with Mod NumSides and shifted by 1. For 10 sides, byte
    ''' 255 gives 255 Mod 10 + 1 = 6; results 1 to 6 each come from 26 byte values and 7 to 10 from
    ''' 25. A NumSides of 0 raises a division-by-zero exception.
    ''' </summary>
    Public Function RollDice(ByVal NumSides As Integer) As Integer
        Dim byteUniqueID(0) As Byte
        Dim objUniqueID As New System.Security.Cryptography.RNGCryptoServiceProvider()
        objUniqueID.GetBytes(byteUniqueID)
        Return System.Convert.ToInt32(byteUniqueID(0)) Mod NumSides + 1
    End Function
    ''' <summary>
    ''' Returns True when any adapter's type name equals Ucode1 and its physical address text, as
    ''' produced by PhysicalAddress.ToString, equals Ucode2; with no match, or no adapters, it
    ''' returns False.
    ''' </summary>
    Public Function GetUsrCode(ByVal Ucode1 As String, ByVal Ucode2 As String)
        Dim properties As System.Net.NetworkInformation.IPGlobalProperties = System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties()

        Dim nics As System.Net.NetworkInformation.NetworkInterface() = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        Dim item As System.Net.NetworkInformation.NetworkInterface
        For Each item In nics
            Dim props As System.Net.NetworkInformation.IPInterfaceProperties = item.GetIPProperties()
            If Ucode1 = item.NetworkInterfaceType.ToString() Then
                If Ucode2 = item.GetPhysicalAddress().ToString() Then
                    Return True
                End If
            End If
        Next item
        Return False
    End Function
    ''' <summary>
    ''' R reports whether both the key and its value exist, and S whether the value decrypts to the
    ''' marker; whenever R is False, S stays False.
    ''' </summary>
    Public Sub CheckRegS1(ByRef R As Boolean, ByRef S As Boolean)
        Dim MS As String
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSubKey As Microsoft.Win32.RegistryKey = Nothing
        Dim varValue As Object
        Dim PW As String = "<REGISTRY_PASSPHRASE>"
        Dim td As New Simple3Des(PW)
        R = True
        S = False
        ' The root comes from ModRegistry.GetKey(2), the same root MakeRegS1 writes under, so
        ' reads and writes meet at the same path.
        objKey = ModRegistry.GetKey(2)
        objSubKey = OpenSKey(objKey, "Software\Mnte")
        If objSubKey Is Nothing Then
            R = False
            Exit Sub
        End If
        varValue = GetRegistry(objSubKey, "Ketas")
        If varValue Is Nothing Then
            R = False
            Exit Sub
        End If
        MS = CStr(varValue)
        ' The value only matches if it was encrypted with the same passphrase that MakeRegS1 uses.
        If td.DecryptData(MS) = "KetaYes" Then
            S = True
        Else
            S = False
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Works like CheckRegS1 but reads the root from GetKey(3) with a different subkey and value
    ''' name, matching where MakeRegS2 writes.
    ''' </summary>
    Public Sub CheckRegS2(ByRef R As Boolean, ByRef S As Boolean)
        Dim MS As String
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSubKey As Microsoft.Win32.RegistryKey = Nothing
        Dim varValue As Object
        Dim PW As String = "<REGISTRY_PASSPHRASE>"
        Dim td As New Simple3Des(PW)
        R = True
        S = False
        objKey = ModRegistry.GetKey(3)
        objSubKey = OpenSKey(objKey, "SOFTWARE\BvupOD")
        If objSubKey Is Nothing Then
            R = False
            Exit Sub
        End If
        varValue = GetRegistry(objSubKey, "Lfubtv")
        If varValue Is Nothing Then
            R = False
            Exit Sub
        End If
        MS = CStr(varValue)
        If td.DecryptData(MS) = "KetaYes" Then
            S = True
        Else
            S = False
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Creates the subkey one level at a time under the GetKey(2) root, then stores the encrypted
    ''' marker; a Nothing result at any level, or a failed SetRegistry, gives False.
    ''' </summary>
    Private Function MakeRegS1() As Boolean
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSubKey As Microsoft.Win32.RegistryKey = Nothing
        Dim PW As String = "<REGISTRY_PASSPHRASE>"
        Dim td As New Simple3Des(PW)
        Dim MS As String

        objKey = ModRegistry.GetKey(2)
        objSubKey = CreateSKey(objKey, "Software")

        If objSubKey Is Nothing Then
            Return False
        End If

        objSubKey = CreateSKey(objSubKey, "Mnte")

        If objSubKey Is Nothing Then
            Return False
        End If

        MS = td.EncryptData("KetaYes")
        If SetRegistry(objSubKey, "Ketas", MS) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Mirrors MakeRegS1 for the GetKey(3) root and the path and value name that CheckRegS2 reads.
    ''' </summary>
    Private Function MakeRegS2() As Boolean
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSubKey As Microsoft.Win32.RegistryKey = Nothing
        Dim PW As String = "<REGISTRY_PASSPHRASE>"
        Dim td As New Simple3Des(PW)
        Dim MS As String

        objKey = ModRegistry.GetKey(3)
        objSubKey = CreateSKey(objKey, "SOFTWARE")
        If objSubKey Is Nothing Then
            Return False
        End If

        objSubKey = CreateSKey(objSubKey, "BvupOD")

        If objSubKey Is Nothing Then
            Return False
        End If

        MS = td.EncryptData("KetaYes")
        If SetRegistry(objSubKey, "Lfubtv", MS) Then
            Return True
        Else
            Return False
        End If
    End Function
End Module
