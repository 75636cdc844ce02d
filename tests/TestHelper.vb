' The tests drive Form1 through its own controls, one at a time, since they share the module state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A timer answers the modal windows a test raises: each message box's text goes into Msgs and
''' the box is closed; a file dialog gets PickNames in its file name box and Open is pressed.
''' </summary>
Module TestHelper
    Public Msgs As New List(Of String)
    Public PickNames As String
    Private TopDir As String
    Private WithEvents Tmr As Timer

    ''' <summary>
    ''' Makes a temporary folder with an NC folder in it, points Curdr and the current folder at
    ''' the NC folder (Form1 writes Curdr + "\Ketasu.ini", which stays inside the temporary
    ''' folder). Returns the NC folder.
    ''' </summary>
    Public Function NewFolder() As String
        Dim NcDir As String
        TopDir = IO.Path.Combine(IO.Path.GetTempPath(), "KETASU" & Guid.NewGuid().ToString("N"))
        NcDir = IO.Path.Combine(TopDir, "NC")
        IO.Directory.CreateDirectory(NcDir)
        Curdr = NcDir
        Environment.CurrentDirectory = NcDir
        English = True
        Return NcDir
    End Function

    ''' <summary>
    ''' Starts the timer once a test, on the test's own thread, where the modal windows run.
    ''' </summary>
    Public Sub Answer()
        Msgs.Clear()
        If Tmr IsNot Nothing Then Exit Sub
        Tmr = New Timer
        Tmr.Interval = 50
        Tmr.Start()
    End Sub

    Public Sub DropFolder()
        If Tmr IsNot Nothing Then Tmr.Stop()
        Tmr = Nothing
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        IO.Directory.Delete(TopDir, True)
    End Sub

    Public Function OpenForm1() As Form1
        Dim F As New Form1
        Answer()
        F.Show()
        Return F
    End Function

    Public Sub WriteNc(ByVal FileName As String, ByVal ParamArray Lines() As String)
        IO.File.WriteAllLines(FileName, Lines)
    End Sub

    ''' <summary>
    ''' Lists the files as Select File would and presses START.
    ''' </summary>
    Public Sub StartOn(ByVal F As Form1, ByVal ParamArray FileNames() As String)
        Dim n As String
        F.ListBox1.Items.Clear()
        For Each n In FileNames
            F.ListBox1.Items.Add(IO.Path.GetFullPath(n))
        Next
        F.BtnStart.PerformClick()
    End Sub

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr.Tick
        Dim Open As New List(Of Form)
        For Each f As Form In Application.OpenForms
            Open.Add(f)
        Next
        For Each f As Form In Open
            If f.GetType().Name = "MessageBoxForm" Then
                Msgs.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                f.Close()
            ElseIf f.GetType().Name = "DialogForm" Then
                For Each c As Control In f.Controls
                    If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = PickNames
                Next
                For Each c As Control In f.Controls
                    ' Clicked after this tick, so that a message box the dialog raises is answered too.
                    If TypeOf c Is Button AndAlso c.Text = "Open" Then f.BeginInvoke(New MethodInvoker(AddressOf CType(c, Button).PerformClick))
                Next
            End If
        Next
    End Sub
End Module
