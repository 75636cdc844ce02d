Option Strict Off

Public Class Form1
    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        Dim fileNms As String
        ' Selecting again replaces the previous list rather than adding to it.
        ListBox1.Items.Clear()    '選択したファイルのListBoxをクリアー。
        ListBox1.Sorted = True    'リストボックスをソートする。
        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' Each selected path is stored upper-cased. Because Sorted is set, BtnStart processes
            ' the files in alphabetical order, not in the order they were picked.
            For Each fileNms In OpenFileDialog1.FileNames
                ListBox1.Items.Add(fileNms.ToUpper)
            Next
        End If
    End Sub

    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        Dim i, n, lls, icx As Integer
        Dim FileName, sFileName, StrLine, AddStr, FilePath, TFileName As String
        Dim ADD As Integer
        Dim SR As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter

        ' An empty add string is refused. This also means every output name built below differs
        ' from its source name, so a source file is never written over.
        If TextAdd.Text = "" Then
            If English Then  'English Go
                MsgBox("There is no Add string.", , "Error")
            Else             'Japan Go
                MsgBox("追加文字列がありません。", , "エラー")
            End If
            Exit Sub
        End If
        AddStr = TextAdd.Text

        ' ADD holds the naming mode: 1 adds a prefix, 2 a suffix and 3 an extra extension. Any
        ' state other than RBtn1 or RBtn2 gives 3.
        If RBtn1.Checked = True Then
            ADD = 1
        ElseIf RBtn2.Checked = True Then
            ADD = 2
        Else
            ADD = 3
        End If

        lls = ListBox1.Items.Count

        If lls = 0 Then
            If English Then  'English Go
                MsgBox("There is no File to read.", , "Error")
            Else             'Japan Go
                MsgBox("読み込みファイルがありません。", , "エラー")
            End If
            Exit Sub
        End If

        ' AddIJ and AddG39 are not locals; Henshu reads them while it rewrites each file.
        If CheckIJ.Checked = True Then
            AddIJ = True
        Else
            AddIJ = False
        End If

        If CheckG39.Checked = True Then
            AddG39 = True
        Else
            AddG39 = False
        End If

        For i = 0 To lls - 1        '選択された数だけファイル操作
            FileName = ListBox1.Items(i)        'ListBoxからファイルを抜き出し
            ' InStrRev counts from 1, so icx includes the folder separator ("\" on Windows, "/" under
            ' Mono). For "C:\NC\A.NC" icx is 6, FilePath is "C:\NC\" and sFileName is "A.NC".
            icx = InStrRev(FileName, IO.Path.DirectorySeparatorChar)
            FilePath = FileName.Substring(0, icx)
            sFileName = FileName.Substring(icx)

            ' With AddStr "X" and sFileName "A.NC", mode 1 gives "XA.NC", mode 2 "A.NCX" and mode
            ' 3 "A.NC.X".
            If ADD = 1 Then
                TFileName = AddStr + sFileName        '先頭に追加の場合
            ElseIf ADD = 2 Then
                TFileName = sFileName + AddStr        '末尾に追加の場合
            Else
                TFileName = sFileName + "." + AddStr  '拡張子として追加の場合
            End If
            TFileName = FilePath + TFileName      '変換後のファイル名
            ' The whole file is read into ListBox2, which serves as the line buffer that Henshu
            ' rewrites in place before it is written out.
            SR = New System.IO.StreamReader(FileName)
            ListBox2.Items.Clear()              'ListBox2クリアー
            Do                                  'ファイルを１行づつ読み込み
                StrLine = SR.ReadLine()
                If StrLine Is Nothing Then Exit Do
                ListBox2.Items.Add(StrLine)       'リストボックスへ追加
            Loop
            SR.Close()
            Henshu()
            ' Reusing lls does not change how many files are processed, because a VB For loop
            ' fixes its end value when the loop starts.
            lls = ListBox2.Items.Count
            sw = New System.IO.StreamWriter(TFileName)

            For n = 0 To lls - 1
                StrLine = ListBox2.Items(n)
                Dim sval() As String
                ' Henshu may prefix a line with a G39 block and a semicolon, and splitting here
                ' writes that block on its own line. A semicolon already in the source also splits
                ' that line.
                sval = StrLine.Split(";"c) 'セミコロンを区切り文字としてカットする
                For Each val As String In sval
                    sw.WriteLine(val)            'ファイルの書き込み
                Next
            Next

            sw.Close()
        Next i

        If English Then '英語メニュー。
            MsgBox("Finished!")
        Else            '日本語メニュー。
            MsgBox("完了！")
        End If

    End Sub

    ''' <summary>
    ''' Rewrites every non-comment line in ListBox2: Tka62x rescales the numbers, and the Tka62
    ''' parse results in out and igx decide whether I/J words or G39 blocks are added. Pmd, Start
    ''' and lm carry state from one line to the next.
    ''' </summary>
    Private Sub Henshu()    '書き込みASC２バイト変換
        Dim lm, icx, n As Integer
        Dim StrLine, StrLineSave As String
        Dim PmdSave(3) As Double
        Dim Start As New Pnt
        Dim Endp As New Pnt
        Dim aEndp As Pnt
        ' Pmd and igx are reset at the start of each file's pass, so state from the previous file
        ' does not leak into this one.
        Pmd(1) = 0
        Pmd(2) = 0
        Pmd(3) = 0
        igx(1) = 0
        igx(2) = 17
        igx(3) = 0
        igx(4) = 90
        lm = 0

        For icx = 0 To ListBox2.Items.Count - 1
            StrLine = ListBox2.Items(icx)
            ' Lines starting with "(" are neither rescaled nor analysed, and they stay unchanged
            ' in ListBox2.
            If Not StrLine.StartsWith("(") Then
                ' StrLineSave gets the rescaled text. Tka62 separately parses the original line
                ' into out and igx, and those values drive the decisions below.
                StrLineSave = Tka62x(StrLine)
                Tka62(0.001, StrLine)
                If igx(17) = 1 Then
                    ' Only a line whose out(1..3) differs from Pmd by 0.01 or more in some axis is
                    ' treated as a move.
                    If Math.Abs(Pmd(1) - out(1)) >= 0.01 Or Math.Abs(Pmd(2) - out(2)) >= 0.01 Or Math.Abs(Pmd(3) - out(3)) >= 0.01 Then
                        If igx(3) = 41 Or igx(3) = 42 Then  '円の書込終了
                            ' When both out(4) and out(5) are zero, the code looks ahead to the
                            ' next non-comment line with igx(18) = 1 and derives I/J from it. If
                            ' no such line exists before the end, nothing is appended.
                            If out(4) = 0 And out(5) = 0 Then 'IJ無し発見
                                ' Pmd is parked in PmdSave and set from out for the look-ahead, so
                                ' the deltas below are measured from this line. It is put back
                                ' after the loop.
                                movf(3, Pmd, PmdSave)
                                movf(3, out, Pmd)
                                n = icx + 1
                                Do While n < ListBox2.Items.Count
                                    StrLine = ListBox2.Items(n)
                                    Tka62(0.001, StrLine)
                                    If igx(18) = 1 And Not StrLine.StartsWith("(") Then     'X Y 発見
                                        ' When igx(1) is 2 or 3, the direction is out(4)/out(5)
                                        ' turned a quarter turn. For example, igx(1) = 2 with
                                        ' out(4) = 3 and out(5) = 0 gives Start = (0, 3).
                                        ' Otherwise the direction is the move delta from Pmd.
                                        If igx(1) = 2 Then    'G42
                                            Start.X = -out(5)
                                            Start.Y = out(4)
                                        ElseIf igx(1) = 3 Then  'G41
                                            Start.X = out(5)
                                            Start.Y = -out(4)
                                        Else
                                            Start.X = out(1) - Pmd(1)
                                            Start.Y = out(2) - Pmd(2)
                                        End If
                                        ' The result of 100 * Start is formatted with no decimals,
                                        ' matching the 1/100 scale that Tka62x writes.
                                        aEndp = 100 * Start
                                        If AddIJ = True Then
                                            StrLineSave = StrLineSave + "I" + Format(aEndp.X, "0") + "J" + Format(aEndp.Y, "0")
                                        End If
                                        Exit Do
                                    Else
                                        n = n + 1
                                    End If
                                Loop
                                movf(3, PmdSave, Pmd)
                            Else
                                Start.X = out(4)
                                Start.Y = out(5)
                            End If
                            ' A code of 41 or 42 makes lm 1 or 2. Clearing igx(3) keeps the next
                            ' line from being taken as a fresh 41 or 42.
                            lm = igx(3) - 40
                            igx(3) = 0
                        ElseIf igx(3) = 40 Then
                            lm = 0
                        ElseIf lm > 0 Then                 'エッヂ始まり
                            If igx(1) = 2 Then    'G42
                                Endp.X = -out(5)
                                Endp.Y = out(4)
                            ElseIf igx(1) = 3 Then  'G41
                                Endp.X = out(5)
                                Endp.Y = -out(4)
                            Else
                                Endp.X = out(1) - Pmd(1)
                                Endp.Y = out(2) - Pmd(2)
                            End If
                            Dim av As Double
                            Dim tEndp, tStart As Pnt
                            tStart = Start.Init
                            tEndp = Endp.Init
                            ' A G39 block is added only when the magnitude of the quotient of the
                            ' two Init results exceeds 0.01. Smaller values add nothing.
                            av = Math.Abs(tStart / tEndp)
                            If av > 0.01 Then
                                If AddG39 = True Then
                                    tEndp = 100 * Endp
                                    ' The G39 block and a semicolon are put before the line. For
                                    ' example, the result can be "G39I50J-25;G01X123", which
                                    ' BtnStart writes as two lines.
                                    StrLineSave = "G39" + "I" + Format(tEndp.X, "0") + "J" + Format(tEndp.Y, "0") + ";" + StrLineSave
                                End If
                            End If
                            ' For igx(1) = 2 or 3, the next Start is the same quarter turn applied
                            ' to (dx - out(4), dy - out(5)), where dx and dy are the move from
                            ' Pmd. Otherwise the next Start is Endp itself.
                            If igx(1) = 2 Then    'G42
                                Start.X = -out(2) + Pmd(2) + out(5)
                                Start.Y = out(1) - Pmd(1) - out(4)
                            ElseIf igx(1) = 3 Then  'G41
                                Start.X = out(2) - Pmd(2) - out(5)
                                Start.Y = -out(1) + Pmd(1) + out(4)
                            Else
                                Start.X = Endp.X
                                Start.Y = Endp.Y
                            End If
                        End If
                        ' Pmd follows every detected move, so the next line's deltas are measured
                        ' from here.
                        movf(3, out, Pmd)
                    End If
                End If
                ' Every non-comment line is written back, even if it was not a move. This means
                ' the Tka62x rescaling applies to all non-comment lines.
                ListBox2.Items(icx) = StrLineSave
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the number that follows position icx and leaves icx on the first character that is not
    ''' part of the number, so Tka62x resumes there. A number without a point is divided by 10, and
    ''' a number with a point is multiplied by 100.
    ''' </summary>
    Private Function xyzijr2(ByVal StrLine As String, ByVal ncLen As Integer, ByRef icx As Integer) As String
      Dim ndt, lk As Integer
      Dim plus As Double = 1
      Dim ilen As Double = 10
      Dim nout As Double = 0           '変換データ
      lk = 0
      Do
        icx = icx + 1
        ' If the letter is the last character, the loop ends with nout = 0. For example, a
        ' trailing "X" becomes "X0", and icx reaches ncLen, which ends the caller's loop.
        If icx >= ncLen Then Exit Do
        ndt = Asc(StrLine.Substring(icx, 1))
        If ndt = AscW("-") Then
          plus = -1
        ElseIf ndt = AscW(".") Then
           lk = 1
        ElseIf ndt = AscW("+") Then
          plus = 1
        ElseIf ndt >= AscW("0") And ndt <= AscW("9") Then
          If lk = 0 Then
            nout = nout * 10 + ndt - AscW("0")
          Else
            ' Fractional digits are weighted 1/10, 1/100 and so on through ilen. A second "." does
            ' not reset this weighting.
            nout = nout + (ndt - AscW("0")) / ilen
            ilen = ilen * 10
          End If
        Else
          Exit Do
        End If
      Loop
      nout = nout * plus
      ' For example, "1234" becomes 123.4 and is formatted as "123", while "-0.25" becomes -25.
      If lk = 0 Then
        nout = nout / 10
      Else
        nout = nout * 100
      End If
      Return Format(nout, "0")
    End Function

    ''' <summary>
    ''' Copies the line one character at a time. After each uppercase address letter X Y Z U V W I J
    ''' K R, the number is replaced by its rescaled form. For example, "G01X1234Y.5F100" becomes
    ''' "G01X123Y50F100". Lowercase letters and other words such as G and F are left as they are.
    ''' </summary>
    Private Function Tka62x(ByVal StrLine As String) As String
      Dim i, j, lk As Integer
      Dim cha As Char
      i = 0
      ' ncLen is not declared in this method. It is set to the line length and passed to xyzijr2
      ' as the scan limit.
      ncLen = StrLine.Length
      Tka62x = ""
      Do While i < ncLen
            cha = StrLine.Substring(i, 1)
            j = Asc(cha)
            lk = 0
        If j = AscW("X") Then
          lk = 1
        ElseIf j = AscW("Y") Then
          lk = 1
        ElseIf j = AscW("Z") Then
          lk = 1
        ElseIf j = AscW("U") Then
          lk = 1
        ElseIf j = AscW("V") Then
          lk = 1
        ElseIf j = AscW("W") Then
          lk = 1
        ElseIf j = AscW("I") Then
          lk = 1
        ElseIf j = AscW("J") Then
          lk = 1
        ElseIf j = AscW("K") Then
          lk = 1
        ElseIf j = AscW("R") Then
          lk = 1
        End If
        Tka62x = Tka62x & cha
        If lk = 1 Then
          ' xyzijr2 advances i past the digits it consumed, so i is not incremented here.
          Tka62x = Tka62x & xyzijr2(StrLine, ncLen, i)
        Else
          i = i + 1
        End If
      Loop
    End Function

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
      Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the settings to Ketasu.ini as four lines: the add string, the naming mode 1/2/3, the
    ''' IJ flag and the G39 flag. Form1_Load reads them back in the same order.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
      Dim SoFile As String
      SoFile = Curdr + "\Ketasu.ini"
      Dim Sw As System.IO.StreamWriter
      Sw = New System.IO.StreamWriter(SoFile)
      Sw.WriteLine(TextAdd.Text)

      If RBtn1.Checked = True Then
        Sw.WriteLine("1")
      ElseIf RBtn2.Checked = True Then
        Sw.WriteLine("2")
      Else
        Sw.WriteLine("3")
      End If

      If CheckIJ.Checked = True Then
        Sw.WriteLine("True")
      Else
        Sw.WriteLine("False")
      End If

      If CheckG39.Checked = True Then
        Sw.WriteLine("True")
      Else
        Sw.WriteLine("False")
      End If

      Sw.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
      Dim SoFile As String
      Dim Sr As System.IO.StreamReader
      Dim adr As Integer
      SoFile = Curdr + "\Ketasu.ini"
      If System.IO.File.Exists(SoFile) Then  'iniファイルがある？
        Sr = New System.IO.StreamReader(SoFile)
        TextAdd.Text = Sr.ReadLine()

        ' The second line must be an integer string. Any value other than 1 or 2 selects RBtn3.
        adr = CType(Sr.ReadLine(), Integer)
        If adr = 1 Then
          RBtn1.Checked = True
        ElseIf adr = 2 Then
          RBtn2.Checked = True
        Else
          RBtn3.Checked = True
        End If

        ' A flag is set only when its line is exactly "True".
        If Sr.ReadLine() = "True" Then
          CheckIJ.Checked = True
        Else
          CheckIJ.Checked = False
        End If

        If Sr.ReadLine() = "True" Then
          CheckG39.Checked = True
        Else
          CheckG39.Checked = False
        End If

        Sr.Close()
      End If

      ' Without English, the captions set in the designer remain.
      If English Then  'English Go
        Me.Text = "1/1000 to 1/100 Translate"
        Label5.Text = "NC DATA"
        Label6.Text = "1/1000 to 1/100 Translate"
        Label1.Text = "Add String"
        Label3.Text = "Add to New File Name"
        RBtn1.Text = "Add to Head"
        RBtn2.Text = "Add to Tail"
        RBtn3.Text = "Add Extention"
        BtnSelect.Text = "Select File"
        Label2.Text = "Possible to Multi Select"
        CheckIJ.Text = "If there is no IJ data in Offset Mode(G41 or G42), Then Add them."
        CheckG39.Text = "Add G39 at Edges in offset mode."
        BtnStart.Text = "START"
        BtnCancel.Text = "CANCEL"
      End If
    End Sub
End Class
