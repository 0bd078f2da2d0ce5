<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AreaSelect
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AreaSelect))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbSt1 = New System.Windows.Forms.ComboBox
        Me.cmbSt2 = New System.Windows.Forms.ComboBox
        Me.cmbSt3 = New System.Windows.Forms.ComboBox
        Me.cmbEd1 = New System.Windows.Forms.ComboBox
        Me.cmbEd2 = New System.Windows.Forms.ComboBox
        Me.cmbEd3 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtKeidoCnt = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtIdoCnt = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkAllArea = New System.Windows.Forms.CheckBox
        Me.txtIdoEd = New System.Windows.Forms.TextBox
        Me.txtKeidoEd = New System.Windows.Forms.TextBox
        Me.txtIdoSt = New System.Windows.Forms.TextBox
        Me.txtKeidoSt = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnGo = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtSubFile = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtDir = New System.Windows.Forms.TextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.toolLblMsg1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkSaveNoDir = New System.Windows.Forms.CheckBox
        Me.chkSaveKeidoDir = New System.Windows.Forms.CheckBox
        Me.chkSaveIdoDir = New System.Windows.Forms.CheckBox
        Me.chkJapan2World = New System.Windows.Forms.CheckBox
        Me.chkDelFlag = New System.Windows.Forms.CheckBox
        Me.lblKeido = New System.Windows.Forms.Label
        Me.txtDKeido = New System.Windows.Forms.TextBox
        Me.lblIdo = New System.Windows.Forms.Label
        Me.txtDIdo = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbOutType = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.txtDir2 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.lblMsg01 = New System.Windows.Forms.Label
        Me.lblMsg02 = New System.Windows.Forms.Label
        Me.lblMsg03 = New System.Windows.Forms.Label
        Me.chkStop = New System.Windows.Forms.CheckBox
        Me.lblMeshType = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cmbSt1)
        Me.GroupBox1.Controls.Add(Me.cmbSt2)
        Me.GroupBox1.Controls.Add(Me.cmbSt3)
        Me.GroupBox1.Controls.Add(Me.cmbEd1)
        Me.GroupBox1.Controls.Add(Me.cmbEd2)
        Me.GroupBox1.Controls.Add(Me.cmbEd3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 246)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(417, 70)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "日時範囲指定"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(199, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "～"
        '
        'cmbSt1
        '
        Me.cmbSt1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSt1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbSt1.FormattingEnabled = True
        Me.cmbSt1.Location = New System.Drawing.Point(7, 35)
        Me.cmbSt1.Name = "cmbSt1"
        Me.cmbSt1.Size = New System.Drawing.Size(56, 20)
        Me.cmbSt1.TabIndex = 15
        '
        'cmbSt2
        '
        Me.cmbSt2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSt2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbSt2.FormattingEnabled = True
        Me.cmbSt2.Location = New System.Drawing.Point(83, 34)
        Me.cmbSt2.Name = "cmbSt2"
        Me.cmbSt2.Size = New System.Drawing.Size(40, 20)
        Me.cmbSt2.TabIndex = 16
        '
        'cmbSt3
        '
        Me.cmbSt3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSt3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbSt3.FormattingEnabled = True
        Me.cmbSt3.Location = New System.Drawing.Point(141, 34)
        Me.cmbSt3.Name = "cmbSt3"
        Me.cmbSt3.Size = New System.Drawing.Size(40, 20)
        Me.cmbSt3.TabIndex = 19
        '
        'cmbEd1
        '
        Me.cmbEd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEd1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbEd1.FormattingEnabled = True
        Me.cmbEd1.Location = New System.Drawing.Point(220, 35)
        Me.cmbEd1.Name = "cmbEd1"
        Me.cmbEd1.Size = New System.Drawing.Size(56, 20)
        Me.cmbEd1.TabIndex = 22
        '
        'cmbEd2
        '
        Me.cmbEd2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEd2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbEd2.FormattingEnabled = True
        Me.cmbEd2.Location = New System.Drawing.Point(297, 34)
        Me.cmbEd2.Name = "cmbEd2"
        Me.cmbEd2.Size = New System.Drawing.Size(40, 20)
        Me.cmbEd2.TabIndex = 23
        '
        'cmbEd3
        '
        Me.cmbEd3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEd3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbEd3.FormattingEnabled = True
        Me.cmbEd3.Location = New System.Drawing.Point(356, 34)
        Me.cmbEd3.Name = "cmbEd3"
        Me.cmbEd3.Size = New System.Drawing.Size(40, 20)
        Me.cmbEd3.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(397, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "日"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(339, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "月"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(279, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "年"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(218, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "終了年月日"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(182, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "日"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(124, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "月"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(65, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "年"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "開始年月日"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.txtKeidoCnt)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.txtIdoCnt)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.chkAllArea)
        Me.GroupBox2.Controls.Add(Me.txtIdoEd)
        Me.GroupBox2.Controls.Add(Me.txtKeidoEd)
        Me.GroupBox2.Controls.Add(Me.txtIdoSt)
        Me.GroupBox2.Controls.Add(Me.txtKeidoSt)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(6, 322)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(417, 192)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "緯度/経度 範囲指定"
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Location = New System.Drawing.Point(341, 152)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 34)
        Me.Button3.TabIndex = 56
        Me.Button3.Text = "参　照"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(159, 126)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(17, 12)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "↓"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(269, 119)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(17, 12)
        Me.Label30.TabIndex = 37
        Me.Label30.Text = "→"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(255, 119)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(17, 12)
        Me.Label29.TabIndex = 36
        Me.Label29.Text = "―"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(199, 119)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(17, 12)
        Me.Label28.TabIndex = 35
        Me.Label28.Text = "―"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(187, 119)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 12)
        Me.Label27.TabIndex = 34
        Me.Label27.Text = "―"
        '
        'txtKeidoCnt
        '
        Me.txtKeidoCnt.BackColor = System.Drawing.Color.White
        Me.txtKeidoCnt.Location = New System.Drawing.Point(216, 116)
        Me.txtKeidoCnt.Name = "txtKeidoCnt"
        Me.txtKeidoCnt.ReadOnly = True
        Me.txtKeidoCnt.Size = New System.Drawing.Size(40, 19)
        Me.txtKeidoCnt.TabIndex = 33
        Me.txtKeidoCnt.Text = "80"
        Me.txtKeidoCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(216, 102)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 12)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "格子数"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(173, 119)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(17, 12)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "―"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(143, 119)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(17, 12)
        Me.Label24.TabIndex = 30
        Me.Label24.Text = "―"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(159, 119)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(17, 12)
        Me.Label23.TabIndex = 29
        Me.Label23.Text = "┼"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(141, 119)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(17, 12)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "―"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(129, 119)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 12)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "←"
        '
        'txtIdoCnt
        '
        Me.txtIdoCnt.BackColor = System.Drawing.Color.White
        Me.txtIdoCnt.Location = New System.Drawing.Point(147, 88)
        Me.txtIdoCnt.Name = "txtIdoCnt"
        Me.txtIdoCnt.ReadOnly = True
        Me.txtIdoCnt.Size = New System.Drawing.Size(40, 19)
        Me.txtIdoCnt.TabIndex = 26
        Me.txtIdoCnt.Text = "80"
        Me.txtIdoCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(147, 74)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 12)
        Me.Label20.TabIndex = 25
        Me.Label20.Text = "格子数"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(159, 119)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(17, 12)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "｜"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(159, 108)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(17, 12)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "｜"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(159, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "↑"
        '
        'chkAllArea
        '
        Me.chkAllArea.AutoSize = True
        Me.chkAllArea.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllArea.Location = New System.Drawing.Point(10, 15)
        Me.chkAllArea.Name = "chkAllArea"
        Me.chkAllArea.Size = New System.Drawing.Size(93, 17)
        Me.chkAllArea.TabIndex = 20
        Me.chkAllArea.Text = "すべての範囲"
        Me.chkAllArea.UseVisualStyleBackColor = True
        '
        'txtIdoEd
        '
        Me.txtIdoEd.Location = New System.Drawing.Point(146, 149)
        Me.txtIdoEd.Name = "txtIdoEd"
        Me.txtIdoEd.Size = New System.Drawing.Size(120, 19)
        Me.txtIdoEd.TabIndex = 16
        Me.txtIdoEd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKeidoEd
        '
        Me.txtKeidoEd.Location = New System.Drawing.Point(293, 91)
        Me.txtKeidoEd.Name = "txtKeidoEd"
        Me.txtKeidoEd.Size = New System.Drawing.Size(120, 19)
        Me.txtKeidoEd.TabIndex = 14
        Me.txtKeidoEd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIdoSt
        '
        Me.txtIdoSt.Location = New System.Drawing.Point(146, 34)
        Me.txtIdoSt.Name = "txtIdoSt"
        Me.txtIdoSt.Size = New System.Drawing.Size(120, 19)
        Me.txtIdoSt.TabIndex = 6
        Me.txtIdoSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKeidoSt
        '
        Me.txtKeidoSt.Location = New System.Drawing.Point(2, 91)
        Me.txtKeidoSt.Name = "txtKeidoSt"
        Me.txtKeidoSt.Size = New System.Drawing.Size(120, 19)
        Me.txtKeidoSt.TabIndex = 15
        Me.txtKeidoSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(31, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 12)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "西端(経度)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(326, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 12)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "東端(経度)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(178, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "南端(緯度)"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictureBox1.Location = New System.Drawing.Point(128, 59)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(159, 84)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(180, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "北端(緯度)"
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(207, 539)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(105, 37)
        Me.btnGo.TabIndex = 0
        Me.btnGo.Text = "実 行"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtSubFile)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.txtDir)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(417, 67)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "RAPファイルのディレクトリ指定"
        '
        'txtSubFile
        '
        Me.txtSubFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSubFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.txtSubFile.FormattingEnabled = True
        Me.txtSubFile.Location = New System.Drawing.Point(354, 16)
        Me.txtSubFile.Name = "txtSubFile"
        Me.txtSubFile.Size = New System.Drawing.Size(57, 20)
        Me.txtSubFile.TabIndex = 26
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(166, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(182, 12)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "アメダス元データの拡張子(RAP,CSV)"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(365, 41)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(46, 20)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "..."
        '
        'txtDir
        '
        Me.txtDir.BackColor = System.Drawing.Color.White
        Me.txtDir.Location = New System.Drawing.Point(7, 42)
        Me.txtDir.Name = "txtDir"
        Me.txtDir.ReadOnly = True
        Me.txtDir.Size = New System.Drawing.Size(352, 19)
        Me.txtDir.TabIndex = 15
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolLblMsg1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 582)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(430, 22)
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'toolLblMsg1
        '
        Me.toolLblMsg1.Name = "toolLblMsg1"
        Me.toolLblMsg1.Size = New System.Drawing.Size(0, 17)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblMeshType)
        Me.GroupBox4.Controls.Add(Me.chkSaveNoDir)
        Me.GroupBox4.Controls.Add(Me.chkSaveKeidoDir)
        Me.GroupBox4.Controls.Add(Me.chkSaveIdoDir)
        Me.GroupBox4.Controls.Add(Me.chkJapan2World)
        Me.GroupBox4.Controls.Add(Me.chkDelFlag)
        Me.GroupBox4.Controls.Add(Me.lblKeido)
        Me.GroupBox4.Controls.Add(Me.txtDKeido)
        Me.GroupBox4.Controls.Add(Me.lblIdo)
        Me.GroupBox4.Controls.Add(Me.txtDIdo)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.cmbOutType)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.txtDir2)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(6, 76)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(417, 164)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "抽出変換先のディレクトリ指定"
        '
        'chkSaveNoDir
        '
        Me.chkSaveNoDir.AutoSize = True
        Me.chkSaveNoDir.Location = New System.Drawing.Point(95, 103)
        Me.chkSaveNoDir.Name = "chkSaveNoDir"
        Me.chkSaveNoDir.Size = New System.Drawing.Size(292, 16)
        Me.chkSaveNoDir.TabIndex = 35
        Me.chkSaveNoDir.Text = "緯度x経度単位出力   出力ファイル名 : 緯度x経度.csv"
        Me.chkSaveNoDir.UseVisualStyleBackColor = True
        '
        'chkSaveKeidoDir
        '
        Me.chkSaveKeidoDir.AutoSize = True
        Me.chkSaveKeidoDir.Location = New System.Drawing.Point(95, 83)
        Me.chkSaveKeidoDir.Name = "chkSaveKeidoDir"
        Me.chkSaveKeidoDir.Size = New System.Drawing.Size(276, 16)
        Me.chkSaveKeidoDir.TabIndex = 34
        Me.chkSaveKeidoDir.Text = "経度単位出力(高速)  出力ファイル名 : 年_経度.csv"
        Me.chkSaveKeidoDir.UseVisualStyleBackColor = True
        '
        'chkSaveIdoDir
        '
        Me.chkSaveIdoDir.AutoSize = True
        Me.chkSaveIdoDir.Location = New System.Drawing.Point(95, 64)
        Me.chkSaveIdoDir.Name = "chkSaveIdoDir"
        Me.chkSaveIdoDir.Size = New System.Drawing.Size(276, 16)
        Me.chkSaveIdoDir.TabIndex = 33
        Me.chkSaveIdoDir.Text = "緯度単位出力(高速)  出力ファイル名 : 年_緯度.csv"
        Me.chkSaveIdoDir.UseVisualStyleBackColor = True
        '
        'chkJapan2World
        '
        Me.chkJapan2World.AutoSize = True
        Me.chkJapan2World.Checked = True
        Me.chkJapan2World.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkJapan2World.Location = New System.Drawing.Point(7, 122)
        Me.chkJapan2World.Name = "chkJapan2World"
        Me.chkJapan2World.Size = New System.Drawing.Size(301, 16)
        Me.chkJapan2World.TabIndex = 28
        Me.chkJapan2World.Text = "2003年5月以前の日本測地系を世界測地系に変換する。"
        Me.chkJapan2World.UseVisualStyleBackColor = True
        '
        'chkDelFlag
        '
        Me.chkDelFlag.AutoSize = True
        Me.chkDelFlag.Location = New System.Drawing.Point(7, 144)
        Me.chkDelFlag.Name = "chkDelFlag"
        Me.chkDelFlag.Size = New System.Drawing.Size(400, 16)
        Me.chkDelFlag.TabIndex = 27
        Me.chkDelFlag.Text = "抽出ファイルとは別にすべての緯度経度範囲の[日付_時間.CSV]ファイルを残す。"
        Me.chkDelFlag.UseVisualStyleBackColor = True
        '
        'lblKeido
        '
        Me.lblKeido.AutoSize = True
        Me.lblKeido.Location = New System.Drawing.Point(237, 74)
        Me.lblKeido.Name = "lblKeido"
        Me.lblKeido.Size = New System.Drawing.Size(85, 12)
        Me.lblKeido.TabIndex = 26
        Me.lblKeido.Text = "経度(列)分割数"
        '
        'txtDKeido
        '
        Me.txtDKeido.Location = New System.Drawing.Point(328, 71)
        Me.txtDKeido.Name = "txtDKeido"
        Me.txtDKeido.Size = New System.Drawing.Size(40, 19)
        Me.txtDKeido.TabIndex = 25
        Me.txtDKeido.Text = "80"
        '
        'lblIdo
        '
        Me.lblIdo.AutoSize = True
        Me.lblIdo.Location = New System.Drawing.Point(92, 74)
        Me.lblIdo.Name = "lblIdo"
        Me.lblIdo.Size = New System.Drawing.Size(85, 12)
        Me.lblIdo.TabIndex = 24
        Me.lblIdo.Text = "緯度(行)分割数"
        '
        'txtDIdo
        '
        Me.txtDIdo.Location = New System.Drawing.Point(180, 71)
        Me.txtDIdo.Name = "txtDIdo"
        Me.txtDIdo.Size = New System.Drawing.Size(40, 19)
        Me.txtDIdo.TabIndex = 23
        Me.txtDIdo.Text = "80"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 12)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "出力書式タイプ"
        '
        'cmbOutType
        '
        Me.cmbOutType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbOutType.FormattingEnabled = True
        Me.cmbOutType.Location = New System.Drawing.Point(94, 42)
        Me.cmbOutType.Name = "cmbOutType"
        Me.cmbOutType.Size = New System.Drawing.Size(317, 20)
        Me.cmbOutType.TabIndex = 17
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(365, 15)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 20)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "..."
        '
        'txtDir2
        '
        Me.txtDir2.BackColor = System.Drawing.Color.White
        Me.txtDir2.Location = New System.Drawing.Point(7, 16)
        Me.txtDir2.Name = "txtDir2"
        Me.txtDir2.ReadOnly = True
        Me.txtDir2.Size = New System.Drawing.Size(352, 19)
        Me.txtDir2.TabIndex = 15
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(318, 538)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(105, 37)
        Me.Button4.TabIndex = 17
        Me.Button4.Text = "閉じる"
        '
        'lblMsg01
        '
        Me.lblMsg01.AutoSize = True
        Me.lblMsg01.Location = New System.Drawing.Point(4, 523)
        Me.lblMsg01.Name = "lblMsg01"
        Me.lblMsg01.Size = New System.Drawing.Size(117, 12)
        Me.lblMsg01.TabIndex = 21
        Me.lblMsg01.Text = "[----/--/-- --:--:--]"
        '
        'lblMsg02
        '
        Me.lblMsg02.AutoSize = True
        Me.lblMsg02.Location = New System.Drawing.Point(3, 545)
        Me.lblMsg02.Name = "lblMsg02"
        Me.lblMsg02.Size = New System.Drawing.Size(43, 12)
        Me.lblMsg02.TabIndex = 22
        Me.lblMsg02.Text = "( 0 秒 )"
        '
        'lblMsg03
        '
        Me.lblMsg03.AutoSize = True
        Me.lblMsg03.Location = New System.Drawing.Point(4, 564)
        Me.lblMsg03.Name = "lblMsg03"
        Me.lblMsg03.Size = New System.Drawing.Size(43, 12)
        Me.lblMsg03.TabIndex = 23
        Me.lblMsg03.Text = "( 0 秒 )"
        '
        'chkStop
        '
        Me.chkStop.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkStop.Location = New System.Drawing.Point(318, 539)
        Me.chkStop.Name = "chkStop"
        Me.chkStop.Size = New System.Drawing.Size(105, 37)
        Me.chkStop.TabIndex = 24
        Me.chkStop.Text = "中　止"
        Me.chkStop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkStop.UseVisualStyleBackColor = True
        '
        'lblMeshType
        '
        Me.lblMeshType.AutoSize = True
        Me.lblMeshType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMeshType.Location = New System.Drawing.Point(18, 65)
        Me.lblMeshType.Name = "lblMeshType"
        Me.lblMeshType.Size = New System.Drawing.Size(64, 12)
        Me.lblMeshType.TabIndex = 36
        Me.lblMeshType.Text = "メッシュタイプ"
        Me.lblMeshType.Visible = False
        '
        'frm_AreaSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 604)
        Me.Controls.Add(Me.chkStop)
        Me.Controls.Add(Me.lblMsg03)
        Me.Controls.Add(Me.lblMsg02)
        Me.Controls.Add(Me.lblMsg01)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_AreaSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "レーダーアメダス解析雨量データ抽出ソフトウェア"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMsg01 As System.Windows.Forms.Label
End Class
