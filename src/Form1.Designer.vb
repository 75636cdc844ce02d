<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.ListBox1 = New System.Windows.Forms.ListBox
    Me.BtnSelect = New System.Windows.Forms.Button
    Me.RBtn3 = New System.Windows.Forms.RadioButton
    Me.RBtn2 = New System.Windows.Forms.RadioButton
    Me.RBtn1 = New System.Windows.Forms.RadioButton
    Me.Label1 = New System.Windows.Forms.Label
    Me.TextAdd = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.BtnStart = New System.Windows.Forms.Button
    Me.BtnCancel = New System.Windows.Forms.Button
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.ListBox2 = New System.Windows.Forms.ListBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.CheckIJ = New System.Windows.Forms.CheckBox
    Me.CheckG39 = New System.Windows.Forms.CheckBox
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ListBox1
    '
    Me.ListBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.ListBox1.FormattingEnabled = True
    Me.ListBox1.HorizontalScrollbar = True
    Me.ListBox1.ItemHeight = 16
    Me.ListBox1.Location = New System.Drawing.Point(23, 134)
    Me.ListBox1.Name = "ListBox1"
    Me.ListBox1.Size = New System.Drawing.Size(572, 244)
    Me.ListBox1.TabIndex = 1
    '
    'BtnSelect
    '
    Me.BtnSelect.ForeColor = System.Drawing.Color.Black
    Me.BtnSelect.Location = New System.Drawing.Point(24, 95)
    Me.BtnSelect.Name = "BtnSelect"
    Me.BtnSelect.Size = New System.Drawing.Size(118, 31)
    Me.BtnSelect.TabIndex = 2
    Me.BtnSelect.Text = "ファイル選択"
    Me.BtnSelect.UseVisualStyleBackColor = True
    '
    'RBtn3
    '
    Me.RBtn3.AutoSize = True
    Me.RBtn3.Checked = True
    Me.RBtn3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.RBtn3.ForeColor = System.Drawing.Color.MediumBlue
    Me.RBtn3.Location = New System.Drawing.Point(9, 58)
    Me.RBtn3.Name = "RBtn3"
    Me.RBtn3.Size = New System.Drawing.Size(144, 23)
    Me.RBtn3.TabIndex = 4
    Me.RBtn3.TabStop = True
    Me.RBtn3.Text = "拡張子の追加"
    Me.RBtn3.UseVisualStyleBackColor = True
    '
    'RBtn2
    '
    Me.RBtn2.AutoSize = True
    Me.RBtn2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.RBtn2.ForeColor = System.Drawing.Color.MediumBlue
    Me.RBtn2.Location = New System.Drawing.Point(9, 33)
    Me.RBtn2.Name = "RBtn2"
    Me.RBtn2.Size = New System.Drawing.Size(123, 23)
    Me.RBtn2.TabIndex = 3
    Me.RBtn2.Text = "末尾に追加"
    Me.RBtn2.UseVisualStyleBackColor = True
    '
    'RBtn1
    '
    Me.RBtn1.AutoSize = True
    Me.RBtn1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.RBtn1.ForeColor = System.Drawing.Color.MediumBlue
    Me.RBtn1.Location = New System.Drawing.Point(10, 8)
    Me.RBtn1.Name = "RBtn1"
    Me.RBtn1.Size = New System.Drawing.Size(123, 23)
    Me.RBtn1.TabIndex = 2
    Me.RBtn1.Text = "先頭に追加"
    Me.RBtn1.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label1.Location = New System.Drawing.Point(310, 80)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(109, 19)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "追加文字列"
    '
    'TextAdd
    '
    Me.TextAdd.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.TextAdd.Location = New System.Drawing.Point(328, 102)
    Me.TextAdd.Name = "TextAdd"
    Me.TextAdd.Size = New System.Drawing.Size(68, 26)
    Me.TextAdd.TabIndex = 1
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label3.Location = New System.Drawing.Point(408, 8)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(187, 19)
    Me.Label3.TabIndex = 5
    Me.Label3.Text = "ファイル名文字列追加"
    '
    'BtnStart
    '
    Me.BtnStart.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BtnStart.ForeColor = System.Drawing.Color.Black
    Me.BtnStart.Location = New System.Drawing.Point(314, 429)
    Me.BtnStart.Name = "BtnStart"
    Me.BtnStart.Size = New System.Drawing.Size(131, 32)
    Me.BtnStart.TabIndex = 6
    Me.BtnStart.Text = "実行"
    Me.BtnStart.UseVisualStyleBackColor = True
    '
    'BtnCancel
    '
    Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BtnCancel.ForeColor = System.Drawing.Color.Black
    Me.BtnCancel.Location = New System.Drawing.Point(464, 429)
    Me.BtnCancel.Name = "BtnCancel"
    Me.BtnCancel.Size = New System.Drawing.Size(131, 32)
    Me.BtnCancel.TabIndex = 7
    Me.BtnCancel.Text = "キャンセル"
    Me.BtnCancel.UseVisualStyleBackColor = True
    '
    'OpenFileDialog1
    '
    Me.OpenFileDialog1.FileName = "OpenFileDialog1"
    Me.OpenFileDialog1.Multiselect = True
    Me.OpenFileDialog1.RestoreDirectory = True
    '
    'ListBox2
    '
    Me.ListBox2.BackColor = System.Drawing.Color.White
    Me.ListBox2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.ListBox2.FormattingEnabled = True
    Me.ListBox2.ItemHeight = 16
    Me.ListBox2.Location = New System.Drawing.Point(41, 441)
    Me.ListBox2.Name = "ListBox2"
    Me.ListBox2.Size = New System.Drawing.Size(109, 20)
    Me.ListBox2.TabIndex = 8
    Me.ListBox2.Visible = False
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Black
    Me.Label2.Location = New System.Drawing.Point(148, 107)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(149, 16)
    Me.Label2.TabIndex = 9
    Me.Label2.Text = "複数ファイル選択可能"
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.PaleGreen
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Panel1.Controls.Add(Me.RBtn3)
    Me.Panel1.Controls.Add(Me.RBtn1)
    Me.Panel1.Controls.Add(Me.RBtn2)
    Me.Panel1.Location = New System.Drawing.Point(425, 30)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(170, 96)
    Me.Panel1.TabIndex = 10
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.Color.Blue
    Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Yellow
    Me.Label5.Location = New System.Drawing.Point(20, 9)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(103, 24)
    Me.Label5.TabIndex = 12
    Me.Label5.Text = "ＮＣデータ"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.BackColor = System.Drawing.Color.Blue
    Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Yellow
    Me.Label6.Location = New System.Drawing.Point(20, 40)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(322, 24)
    Me.Label6.TabIndex = 13
    Me.Label6.Text = "１／１０００　→　１／１００　変換"
    '
    'CheckIJ
    '
    Me.CheckIJ.AutoSize = True
    Me.CheckIJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.CheckIJ.Checked = True
    Me.CheckIJ.CheckState = System.Windows.Forms.CheckState.Checked
    Me.CheckIJ.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.CheckIJ.ForeColor = System.Drawing.Color.Black
    Me.CheckIJ.Location = New System.Drawing.Point(41, 384)
    Me.CheckIJ.Name = "CheckIJ"
    Me.CheckIJ.Size = New System.Drawing.Size(467, 20)
    Me.CheckIJ.TabIndex = 15
    Me.CheckIJ.Text = "オフセットモード（Ｇ４１、Ｇ４２）で I，Ｊのどちらもない時は、追加します。"
    Me.CheckIJ.UseVisualStyleBackColor = False
    '
    'CheckG39
    '
    Me.CheckG39.AutoSize = True
    Me.CheckG39.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.CheckG39.Checked = True
    Me.CheckG39.CheckState = System.Windows.Forms.CheckState.Checked
    Me.CheckG39.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.CheckG39.ForeColor = System.Drawing.Color.Black
    Me.CheckG39.Location = New System.Drawing.Point(41, 410)
    Me.CheckG39.Name = "CheckG39"
    Me.CheckG39.Size = New System.Drawing.Size(233, 20)
    Me.CheckG39.TabIndex = 16
    Me.CheckG39.Text = "角のデータにＧ３９を追加します。"
    Me.CheckG39.UseVisualStyleBackColor = False
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 19.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.BackColor = System.Drawing.Color.NavajoWhite
    Me.ClientSize = New System.Drawing.Size(617, 475)
    Me.Controls.Add(Me.CheckG39)
    Me.Controls.Add(Me.CheckIJ)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.ListBox2)
    Me.Controls.Add(Me.BtnCancel)
    Me.Controls.Add(Me.BtnStart)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.TextAdd)
    Me.Controls.Add(Me.BtnSelect)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.ListBox1)
    Me.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.ForeColor = System.Drawing.Color.Blue
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Margin = New System.Windows.Forms.Padding(5)
    Me.MaximizeBox = False
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "１／１０００　→　１／１００　変換"
    Me.Panel1.ResumeLayout(false)
    Me.Panel1.PerformLayout
    Me.ResumeLayout(false)
    Me.PerformLayout

End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents BtnSelect As System.Windows.Forms.Button
    Friend WithEvents TextAdd As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RBtn3 As System.Windows.Forms.RadioButton
    Friend WithEvents RBtn2 As System.Windows.Forms.RadioButton
    Friend WithEvents RBtn1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckIJ As System.Windows.Forms.CheckBox
    Friend WithEvents CheckG39 As System.Windows.Forms.CheckBox

End Class
