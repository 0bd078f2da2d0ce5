<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_RapInfo
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_RapInfo))
        Me.btnRead = New System.Windows.Forms.Button
        Me.txtInfile = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblMaxCnt = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmbTimeIdx = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtCSVFile = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtInfo23 = New System.Windows.Forms.TextBox
        Me.txtInfo22 = New System.Windows.Forms.TextBox
        Me.txtInfo21 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtInfo13 = New System.Windows.Forms.TextBox
        Me.txtInfo12 = New System.Windows.Forms.TextBox
        Me.txtInfo11 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRAPdate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtInfo31 = New System.Windows.Forms.TextBox
        Me.txtInfo32 = New System.Windows.Forms.TextBox
        Me.txtInfo33 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblMsg01 = New System.Windows.Forms.Label
        Me.txtTimeIdxNo = New System.Windows.Forms.ComboBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRead
        '
        Me.btnRead.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRead.Location = New System.Drawing.Point(303, 63)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(105, 37)
        Me.btnRead.TabIndex = 0
        Me.btnRead.Text = "読み込み"
        '
        'txtInfile
        '
        Me.txtInfile.Location = New System.Drawing.Point(12, 35)
        Me.txtInfile.Name = "txtInfile"
        Me.txtInfile.Size = New System.Drawing.Size(344, 19)
        Me.txtInfile.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(219, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "レーダーアメダス解析雨量データ　RAPファイル"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTimeIdxNo)
        Me.GroupBox1.Controls.Add(Me.lblMaxCnt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.txtInfile)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnRead)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(417, 106)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "レーダーアメダス解析雨量データ　RAPファイルの指定"
        '
        'lblMaxCnt
        '
        Me.lblMaxCnt.AutoSize = True
        Me.lblMaxCnt.Location = New System.Drawing.Point(196, 75)
        Me.lblMaxCnt.Name = "lblMaxCnt"
        Me.lblMaxCnt.Size = New System.Drawing.Size(11, 12)
        Me.lblMaxCnt.TabIndex = 14
        Me.lblMaxCnt.Text = "/"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "時刻インデックス番号"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(362, 34)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(46, 20)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "..."
        '
        'cmbTimeIdx
        '
        Me.cmbTimeIdx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeIdx.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbTimeIdx.Location = New System.Drawing.Point(336, 22)
        Me.cmbTimeIdx.Name = "cmbTimeIdx"
        Me.cmbTimeIdx.Size = New System.Drawing.Size(56, 20)
        Me.cmbTimeIdx.TabIndex = 13
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCSVFile)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtInfo23)
        Me.GroupBox2.Controls.Add(Me.txtInfo22)
        Me.GroupBox2.Controls.Add(Me.txtInfo21)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtInfo13)
        Me.GroupBox2.Controls.Add(Me.txtInfo12)
        Me.GroupBox2.Controls.Add(Me.txtInfo11)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbTimeIdx)
        Me.GroupBox2.Controls.Add(Me.txtRAPdate)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(417, 152)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "RAPファイル情報"
        '
        'txtCSVFile
        '
        Me.txtCSVFile.BackColor = System.Drawing.Color.White
        Me.txtCSVFile.Location = New System.Drawing.Point(140, 43)
        Me.txtCSVFile.Name = "txtCSVFile"
        Me.txtCSVFile.ReadOnly = True
        Me.txtCSVFile.Size = New System.Drawing.Size(252, 19)
        Me.txtCSVFile.TabIndex = 29
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 12)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "出力CSV形式ファイル"
        '
        'txtInfo23
        '
        Me.txtInfo23.BackColor = System.Drawing.Color.White
        Me.txtInfo23.Location = New System.Drawing.Point(336, 117)
        Me.txtInfo23.Name = "txtInfo23"
        Me.txtInfo23.ReadOnly = True
        Me.txtInfo23.Size = New System.Drawing.Size(60, 19)
        Me.txtInfo23.TabIndex = 27
        Me.txtInfo23.Text = "0"
        Me.txtInfo23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfo22
        '
        Me.txtInfo22.BackColor = System.Drawing.Color.White
        Me.txtInfo22.Location = New System.Drawing.Point(303, 93)
        Me.txtInfo22.Name = "txtInfo22"
        Me.txtInfo22.ReadOnly = True
        Me.txtInfo22.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo22.TabIndex = 26
        Me.txtInfo22.Text = "0"
        Me.txtInfo22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfo21
        '
        Me.txtInfo21.BackColor = System.Drawing.Color.White
        Me.txtInfo21.Location = New System.Drawing.Point(303, 68)
        Me.txtInfo21.Name = "txtInfo21"
        Me.txtInfo21.ReadOnly = True
        Me.txtInfo21.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo21.TabIndex = 25
        Me.txtInfo21.Text = "0"
        Me.txtInfo21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(244, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "格子数"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(244, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "格子間隔"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(244, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "初期緯度"
        '
        'txtInfo13
        '
        Me.txtInfo13.BackColor = System.Drawing.Color.White
        Me.txtInfo13.Location = New System.Drawing.Point(106, 117)
        Me.txtInfo13.Name = "txtInfo13"
        Me.txtInfo13.ReadOnly = True
        Me.txtInfo13.Size = New System.Drawing.Size(60, 19)
        Me.txtInfo13.TabIndex = 21
        Me.txtInfo13.Text = "0"
        Me.txtInfo13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfo12
        '
        Me.txtInfo12.BackColor = System.Drawing.Color.White
        Me.txtInfo12.Location = New System.Drawing.Point(73, 93)
        Me.txtInfo12.Name = "txtInfo12"
        Me.txtInfo12.ReadOnly = True
        Me.txtInfo12.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo12.TabIndex = 20
        Me.txtInfo12.Text = "0"
        Me.txtInfo12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfo11
        '
        Me.txtInfo11.BackColor = System.Drawing.Color.White
        Me.txtInfo11.Location = New System.Drawing.Point(73, 68)
        Me.txtInfo11.Name = "txtInfo11"
        Me.txtInfo11.ReadOnly = True
        Me.txtInfo11.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo11.TabIndex = 19
        Me.txtInfo11.Text = "0"
        Me.txtInfo11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "格子数"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "格子間隔"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "初期経度"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(277, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "計測時刻"
        '
        'txtRAPdate
        '
        Me.txtRAPdate.BackColor = System.Drawing.Color.White
        Me.txtRAPdate.Location = New System.Drawing.Point(140, 22)
        Me.txtRAPdate.Name = "txtRAPdate"
        Me.txtRAPdate.ReadOnly = True
        Me.txtRAPdate.Size = New System.Drawing.Size(118, 19)
        Me.txtRAPdate.TabIndex = 14
        Me.txtRAPdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "RAPデータの日付/時刻"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(318, 344)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(105, 37)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "閉じる"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtInfo31)
        Me.GroupBox3.Controls.Add(Me.txtInfo32)
        Me.GroupBox3.Controls.Add(Me.txtInfo33)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 280)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(417, 58)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "雨量情報"
        '
        'txtInfo31
        '
        Me.txtInfo31.BackColor = System.Drawing.Color.White
        Me.txtInfo31.Location = New System.Drawing.Point(41, 33)
        Me.txtInfo31.Name = "txtInfo31"
        Me.txtInfo31.ReadOnly = True
        Me.txtInfo31.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo31.TabIndex = 24
        Me.txtInfo31.Text = "0"
        Me.txtInfo31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfo32
        '
        Me.txtInfo32.BackColor = System.Drawing.Color.White
        Me.txtInfo32.Location = New System.Drawing.Point(165, 33)
        Me.txtInfo32.Name = "txtInfo32"
        Me.txtInfo32.ReadOnly = True
        Me.txtInfo32.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo32.TabIndex = 25
        Me.txtInfo32.Text = "0"
        Me.txtInfo32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfo33
        '
        Me.txtInfo33.BackColor = System.Drawing.Color.White
        Me.txtInfo33.Location = New System.Drawing.Point(288, 33)
        Me.txtInfo33.Name = "txtInfo33"
        Me.txtInfo33.ReadOnly = True
        Me.txtInfo33.Size = New System.Drawing.Size(93, 19)
        Me.txtInfo33.TabIndex = 26
        Me.txtInfo33.Text = "0"
        Me.txtInfo33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(310, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 12)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "雨　　量"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(188, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 12)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "緯　　度"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(70, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 12)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "経　　度"
        '
        'lblMsg01
        '
        Me.lblMsg01.AutoSize = True
        Me.lblMsg01.Location = New System.Drawing.Point(4, 341)
        Me.lblMsg01.Name = "lblMsg01"
        Me.lblMsg01.Size = New System.Drawing.Size(35, 12)
        Me.lblMsg01.TabIndex = 22
        Me.lblMsg01.Text = "aaaaa"
        '
        'txtTimeIdxNo
        '
        Me.txtTimeIdxNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTimeIdxNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.txtTimeIdxNo.Location = New System.Drawing.Point(125, 71)
        Me.txtTimeIdxNo.Name = "txtTimeIdxNo"
        Me.txtTimeIdxNo.Size = New System.Drawing.Size(56, 20)
        Me.txtTimeIdxNo.TabIndex = 15
        '
        'frm_RapInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(430, 389)
        Me.Controls.Add(Me.lblMsg01)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_RapInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "レーダーアメダス解析雨量データ抽出ソフトウェア"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtInfile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRAPdate As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtInfo13 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo12 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo11 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo23 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo22 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo21 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblMaxCnt As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtInfo33 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo32 As System.Windows.Forms.TextBox
    Friend WithEvents txtInfo31 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCSVFile As System.Windows.Forms.TextBox
    Friend WithEvents lblMsg01 As System.Windows.Forms.Label
    Friend WithEvents txtTimeIdxNo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTimeIdx As System.Windows.Forms.ComboBox
End Class
