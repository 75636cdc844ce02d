Module Module1
    Public English As Boolean      '英語メニュー
    Public AddIJ As Boolean        'G41,G42にIJを追加
    Public AddG39 As Boolean       '角にG39を追加
    Public Curdr As String         'Ketasu.iniのフォルダ
    Public ncLen As Integer        'Tka62xが読む行の長さ
    Public Pmd(3) As Double        '前の位置 X Y Z
    Public out(5) As Double        'Tka62が読んだ X Y Z I J
    Public igx(18) As Integer      'モーダルGコードとフラグ

    Public Sub Main()
        English = (Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName <> "ja")
        Curdr = CurDir()
        If Not UserCheckRight() Then Exit Sub
        Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Copies a(1) to a(n) into b(1) to b(n).
    ''' </summary>
    Public Sub movf(ByVal n As Integer, ByVal a() As Double, ByVal b() As Double)
        Dim i As Integer
        For i = 1 To n
            b(i) = a(i)
        Next
    End Sub

    ''' <summary>
    ''' Reads the words of an NC line into igx and out. A number with a decimal point is in
    ''' millimetres, one without counts in unit. An axis the line does not name keeps Pmd.
    ''' </summary>
    Public Sub Tka62(ByVal unit As Double, ByVal StrLine As String)
        Dim i, j, k, lk, nLen As Integer
        Dim plus, ilen, val As Double
        Dim cha As Char
        For k = 1 To 3
            out(k) = Pmd(k)
        Next
        out(4) = 0
        out(5) = 0
        igx(17) = 0
        igx(18) = 0
        nLen = StrLine.Length
        i = 0
        Do While i < nLen
            cha = StrLine.Substring(i, 1)
            i = i + 1
            If cha >= "A" And cha <= "Z" Then
                plus = 1
                ilen = 10
                val = 0
                lk = 0
                Do While i < nLen
                    j = AscW(StrLine.Substring(i, 1))
                    If j = AscW("-") Then
                        plus = -1
                    ElseIf j = AscW("+") Then
                        plus = 1
                    ElseIf j = AscW(".") Then
                        lk = 1
                    ElseIf j >= AscW("0") And j <= AscW("9") Then
                        If lk = 0 Then
                            val = val * 10 + j - AscW("0")
                        Else
                            val = val + (j - AscW("0")) / ilen
                            ilen = ilen * 10
                        End If
                    Else
                        Exit Do
                    End If
                    i = i + 1
                Loop
                val = val * plus
                If cha = "G" Then
                    If val >= 0 And val <= 3 Then
                        igx(1) = val
                    ElseIf val >= 17 And val <= 19 Then
                        igx(2) = val
                    ElseIf val >= 40 And val <= 42 Then
                        igx(3) = val
                    ElseIf val = 90 Or val = 91 Then
                        igx(4) = val
                    End If
                Else
                    If lk = 0 Then val = val * unit
                    k = InStr("XYZIJ", cha)
                    If k >= 1 And k <= 3 Then
                        If igx(4) = 91 Then val = Pmd(k) + val
                        igx(17) = 1
                        If k <= 2 Then igx(18) = 1
                    End If
                    If k > 0 Then out(k) = val
                End If
            End If
        Loop
    End Sub
End Module
