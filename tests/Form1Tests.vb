''' <summary>
''' Drives Form1 end to end through its own controls, with each test getting a fresh temporary NC
''' folder from the constructor, also set as the current folder and Curdr, which Dispose deletes.
''' Input files are written with WriteNc, then listed and run with StartOn or picked through the
''' file dialog, and the output is read back from disk. The TestHelper timer closes every message
''' box and collects its text in Msgs. The expected files show plain numbers divided by ten and
''' rounded, as X12345 to X1235, and numbers with a decimal point turned into hundredths, as Y.5 to
''' Y50.
''' </summary>
Public Class Form1Tests
    Implements IDisposable
    Private NcDir As String
    Private Shared ReadOnly Part() As String = {"%", "O0001", "(SAMPLE PART)", "G90G00X0Y0", "G41G01X10000Y0D01F500", "(X SIDE)", "Y10000", "X0", "G40X-5000Y-5000", "Y5000", "M30", "%"}

    Public Sub New()
        NcDir = NewFolder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DropFolder()
    End Sub

    <Fact>
    Public Sub SelectFileListsPickedFilesUpperCasedInNameOrder()
        WriteNc("B.NC", "%")
        WriteNc("A.NC", "%")
        WriteNc("C.NC", "%")
        Dim F As Form1 = OpenForm1()
        F.OpenFileDialog1.InitialDirectory = NcDir
        ' Two quoted names pick both files at once; the list comes out in name order with the
        ' folder upper-cased.
        PickNames = """B.NC"" ""A.NC"""
        F.BtnSelect.PerformClick()
        Dim Dir As String = NcDir.ToUpper & IO.Path.DirectorySeparatorChar
        Assert.Equal(New String() {Dir & "A.NC", Dir & "B.NC"}, F.ListBox1.Items.Cast(Of String)())
        ' A second pick replaces the list instead of adding to it.
        PickNames = "C.NC"
        F.BtnSelect.PerformClick()
        Assert.Equal(New String() {Dir & "C.NC"}, F.ListBox1.Items.Cast(Of String)())
        F.Close()
    End Sub

    <Fact>
    Public Sub StartConvertsEveryListedFileToHundredths()
        ' The blank line and the bracketed comment must pass through unchanged, and N10 keeps its
        ' number while U, V, W, K and R are scaled like X and Y.
        WriteNc("A.NC", "%", "", "(X12345 Y.5)", "N10G01X12345Y.5F500", "G02U1000V-2000W3000K4000R1.25", "M30")
        WriteNc("B.NC", "G00Z-1000")
        Dim F As Form1 = OpenForm1()
        F.TextAdd.Text = "NEW"
        ' Both listed files run in one START and give one Finished! message.
        StartOn(F, "A.NC", "B.NC")
        Assert.Equal(New String() {"%", "", "(X12345 Y.5)", "N10G01X1235Y50F500", "G02U100V-200W300K400R125", "M30"}, IO.File.ReadAllLines("A.NC.NEW"))
        Assert.Equal(New String() {"G00Z-100"}, IO.File.ReadAllLines("B.NC.NEW"))
        Assert.Equal(New String() {"Finished!"}, Msgs)
        F.Close()
    End Sub

    <Fact>
    Public Sub OffsetStartGetsIJAndCornersG39OnlyWhenChecked()
        WriteNc("A.NC", Part)
        Dim F As Form1 = OpenForm1()
        F.TextAdd.Text = "NEW"
        StartOn(F, "A.NC")
        Assert.Equal(New String() {"%", "O0001", "(SAMPLE PART)", "G90G00X0Y0", "G41G01X1000Y0D01F500I0J1000", "(X SIDE)", "Y1000", "G39I-1000J0", "X0", "G40X-500Y-500", "Y500", "M30", "%"}, IO.File.ReadAllLines("A.NC.NEW"))
        ' Both boxes start checked because the new folder holds no Ketasu.ini.
        F.CheckIJ.Checked = False
        F.CheckG39.Checked = False
        StartOn(F, "A.NC")
        Assert.Equal(New String() {"%", "O0001", "(SAMPLE PART)", "G90G00X0Y0", "G41G01X1000Y0D01F500", "(X SIDE)", "Y1000", "X0", "G40X-500Y-500", "Y500", "M30", "%"}, IO.File.ReadAllLines("A.NC.NEW"))
        F.Close()
    End Sub

    <Fact>
    Public Sub NewNameAtHeadTailOrAsExtensionInTheSameFolder()
        IO.Directory.CreateDirectory("SUB")
        WriteNc("SUB/A.NC", "X1000")
        Dim F As Form1 = OpenForm1()
        F.TextAdd.Text = "NEW"
        F.RBtn1.Checked = True
        ' Each run writes next to the source in SUB and leaves A.NC itself unchanged.
        StartOn(F, "SUB/A.NC")
        F.RBtn2.Checked = True
        StartOn(F, "SUB/A.NC")
        F.RBtn3.Checked = True
        StartOn(F, "SUB/A.NC")
        Assert.Equal(New String() {"A.NC", "A.NC.NEW", "A.NCNEW", "NEWA.NC"}, IO.Directory.GetFiles("SUB").Select(AddressOf IO.Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
        Assert.Equal(New String() {"X100"}, IO.File.ReadAllLines("SUB/NEWA.NC"))
        F.Close()
    End Sub

    <Fact>
    Public Sub StartWithoutAddStringOrFilesSaysSoAndWritesNothing()
        WriteNc("A.NC", "X1000")
        Dim F As Form1 = OpenForm1()
        F.TextAdd.Text = ""
        ' An empty TextAdd stops before anything is written, so the folder still holds only A.NC.
        StartOn(F, "A.NC")
        Assert.Equal(New String() {"There is no Add string."}, Msgs)
        Assert.Single(IO.Directory.GetFiles(NcDir))
        Msgs.Clear()
        F.TextAdd.Text = "NEW"
        ' With no files listed, START reports that instead.
        StartOn(F)
        Assert.Equal(New String() {"There is no File to read."}, Msgs)
        F.Close()
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettingsAndTheNextFormLoadsThem()
        ' With English False the labels are Japanese; Ketasu.ini gets four lines: TextAdd, the
        ' checked radio button's number, CheckIJ and CheckG39.
        English = False
        Dim F As Form1 = OpenForm1()
        Assert.Equal("実行", F.BtnStart.Text)
        F.TextAdd.Text = "ABC"
        F.RBtn2.Checked = True
        F.CheckIJ.Checked = False
        F.Close()
        Assert.Equal(New String() {"ABC", "2", "False", "True"}, IO.File.ReadAllLines(Curdr + "\Ketasu.ini"))
        English = True
        ' The next form reads Ketasu.ini on load, so the settings carry over, while the language
        ' follows English at that time.
        F = OpenForm1()
        Assert.Equal("ABC", F.TextAdd.Text)
        Assert.True(F.RBtn2.Checked)
        Assert.False(F.CheckIJ.Checked)
        Assert.True(F.CheckG39.Checked)
        Assert.Equal("START", F.BtnStart.Text)
        Assert.Equal("1/1000 to 1/100 Translate", F.Text)
        F.Close()
    End Sub
End Class
