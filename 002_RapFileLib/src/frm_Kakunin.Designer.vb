<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Kakunin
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Kakunin))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblDir = New System.Windows.Forms.Label
        Me.lblDir2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblSubFile = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblOutType = New System.Windows.Forms.Label
        Me.lblKeido = New System.Windows.Forms.Label
        Me.lblIdo = New System.Windows.Forms.Label
        Me.lblDIdo = New System.Windows.Forms.Label
        Me.lblDKeido = New System.Windows.Forms.Label
        Me.lblJapan2World = New System.Windows.Forms.Label
        Me.lblDelFlag = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblDateSt = New System.Windows.Forms.Label
        Me.lblDateEd = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.btnGo = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblIdoSt = New System.Windows.Forms.Label
        Me.lblKeidoSt = New System.Windows.Forms.Label
        Me.lblKeidoEd = New System.Windows.Forms.Label
        Me.lblIdoEd = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblIdoMsg = New System.Windows.Forms.Label
        Me.lblKeidoMsg = New System.Windows.Forms.Label
        Me.lblDateMsg = New System.Windows.Forms.Label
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
        Me.lblOutTypeIdx = New System.Windows.Forms.Label
        Me.lblDATADateSt = New System.Windows.Forms.Label
        Me.lblDATADateEd = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblIdoKeidoCnt = New System.Windows.Forms.Label
        Me.lblWarning = New System.Windows.Forms.Label
        Me.lblDirKill = New System.Windows.Forms.Label
        Me.lblTimeDirType = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "抽出変換の確認"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "抽出変換元のディレクトリ指定："
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(4, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(418, 3)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(12, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "抽出変換先のディレクトリ指定："
        '
        'lblDir
        '
        Me.lblDir.AutoSize = True
        Me.lblDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDir.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDir.Location = New System.Drawing.Point(12, 64)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(96, 12)
        Me.lblDir.TabIndex = 4
        Me.lblDir.Text = "C:\AMEDAS_DVD"
        '
        'lblDir2
        '
        Me.lblDir2.AutoSize = True
        Me.lblDir2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDir2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDir2.Location = New System.Drawing.Point(12, 113)
        Me.lblDir2.Name = "lblDir2"
        Me.lblDir2.Size = New System.Drawing.Size(95, 12)
        Me.lblDir2.TabIndex = 5
        Me.lblDir2.Text = "C:\AMEDAS_CSV"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(4, 138)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(418, 3)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(254, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "アメダス元データの拡張子："
        '
        'lblSubFile
        '
        Me.lblSubFile.AutoSize = True
        Me.lblSubFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSubFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSubFile.Location = New System.Drawing.Point(385, 42)
        Me.lblSubFile.Name = "lblSubFile"
        Me.lblSubFile.Size = New System.Drawing.Size(24, 12)
        Me.lblSubFile.TabIndex = 8
        Me.lblSubFile.Text = "BIN"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 153)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(85, 12)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "出力書式タイプ："
        '
        'lblOutType
        '
        Me.lblOutType.AutoSize = True
        Me.lblOutType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblOutType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblOutType.Location = New System.Drawing.Point(98, 153)
        Me.lblOutType.Name = "lblOutType"
        Me.lblOutType.Size = New System.Drawing.Size(324, 12)
        Me.lblOutType.TabIndex = 20
        Me.lblOutType.Text = "基準地域１次メッシュ単位[80KmX80Km]時系列(緯度x経度.CSV)"
        '
        'lblKeido
        '
        Me.lblKeido.AutoSize = True
        Me.lblKeido.Location = New System.Drawing.Point(254, 174)
        Me.lblKeido.Name = "lblKeido"
        Me.lblKeido.Size = New System.Drawing.Size(91, 12)
        Me.lblKeido.TabIndex = 24
        Me.lblKeido.Text = "経度(列)分割数："
        '
        'lblIdo
        '
        Me.lblIdo.AutoSize = True
        Me.lblIdo.Location = New System.Drawing.Point(98, 174)
        Me.lblIdo.Name = "lblIdo"
        Me.lblIdo.Size = New System.Drawing.Size(91, 12)
        Me.lblIdo.TabIndex = 23
        Me.lblIdo.Text = "緯度(行)分割数："
        '
        'lblDIdo
        '
        Me.lblDIdo.AutoSize = True
        Me.lblDIdo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDIdo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDIdo.Location = New System.Drawing.Point(195, 174)
        Me.lblDIdo.Name = "lblDIdo"
        Me.lblDIdo.Size = New System.Drawing.Size(17, 12)
        Me.lblDIdo.TabIndex = 25
        Me.lblDIdo.Text = "80"
        '
        'lblDKeido
        '
        Me.lblDKeido.AutoSize = True
        Me.lblDKeido.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDKeido.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDKeido.Location = New System.Drawing.Point(351, 174)
        Me.lblDKeido.Name = "lblDKeido"
        Me.lblDKeido.Size = New System.Drawing.Size(17, 12)
        Me.lblDKeido.TabIndex = 26
        Me.lblDKeido.Text = "80"
        '
        'lblJapan2World
        '
        Me.lblJapan2World.AutoSize = True
        Me.lblJapan2World.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblJapan2World.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblJapan2World.Location = New System.Drawing.Point(13, 195)
        Me.lblJapan2World.Name = "lblJapan2World"
        Me.lblJapan2World.Size = New System.Drawing.Size(282, 12)
        Me.lblJapan2World.TabIndex = 27
        Me.lblJapan2World.Text = "2003年5月以前の日本測地系を世界測地系に変換する。"
        '
        'lblDelFlag
        '
        Me.lblDelFlag.AutoSize = True
        Me.lblDelFlag.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDelFlag.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDelFlag.Location = New System.Drawing.Point(13, 216)
        Me.lblDelFlag.Name = "lblDelFlag"
        Me.lblDelFlag.Size = New System.Drawing.Size(387, 12)
        Me.lblDelFlag.TabIndex = 28
        Me.lblDelFlag.Text = "抽出ファイルとは別にすべての緯度/経度範囲の[日付_時間.CSV]ファイルを残す。"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(4, 237)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(418, 3)
        Me.GroupBox3.TabIndex = 29
        Me.GroupBox3.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 252)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "日時範囲指定："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(230, 259)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "終了年月日"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(124, 259)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "開始年月日"
        '
        'lblDateSt
        '
        Me.lblDateSt.AutoSize = True
        Me.lblDateSt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDateSt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDateSt.Location = New System.Drawing.Point(124, 281)
        Me.lblDateSt.Name = "lblDateSt"
        Me.lblDateSt.Size = New System.Drawing.Size(65, 12)
        Me.lblDateSt.TabIndex = 33
        Me.lblDateSt.Text = "2008/01/01"
        '
        'lblDateEd
        '
        Me.lblDateEd.AutoSize = True
        Me.lblDateEd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDateEd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDateEd.Location = New System.Drawing.Point(230, 281)
        Me.lblDateEd.Name = "lblDateEd"
        Me.lblDateEd.Size = New System.Drawing.Size(65, 12)
        Me.lblDateEd.TabIndex = 34
        Me.lblDateEd.Text = "2008/12/31"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(198, 259)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "～"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(198, 281)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "～"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(4, 312)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(418, 3)
        Me.GroupBox4.TabIndex = 37
        Me.GroupBox4.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 327)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(117, 12)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "緯度/経度 範囲指定："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 403)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 12)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "西端(経度)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(289, 403)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 12)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "東端(経度)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(163, 471)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 12)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "南端(緯度)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(165, 346)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 12)
        Me.Label15.TabIndex = 39
        Me.Label15.Text = "北端(緯度)"
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(317, 544)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(105, 37)
        Me.Button4.TabIndex = 44
        Me.Button4.Text = "キャンセル"
        '
        'btnGo
        '
        Me.btnGo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnGo.Location = New System.Drawing.Point(206, 544)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(105, 37)
        Me.btnGo.TabIndex = 43
        Me.btnGo.Text = "O K"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictureBox1.Location = New System.Drawing.Point(114, 384)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(159, 84)
        Me.PictureBox1.TabIndex = 45
        Me.PictureBox1.TabStop = False
        '
        'lblIdoSt
        '
        Me.lblIdoSt.AutoSize = True
        Me.lblIdoSt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblIdoSt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblIdoSt.Location = New System.Drawing.Point(165, 364)
        Me.lblIdoSt.Name = "lblIdoSt"
        Me.lblIdoSt.Size = New System.Drawing.Size(91, 12)
        Me.lblIdoSt.TabIndex = 46
        Me.lblIdoSt.Text = "35.666666666667"
        '
        'lblKeidoSt
        '
        Me.lblKeidoSt.AutoSize = True
        Me.lblKeidoSt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblKeidoSt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblKeidoSt.Location = New System.Drawing.Point(12, 421)
        Me.lblKeidoSt.Name = "lblKeidoSt"
        Me.lblKeidoSt.Size = New System.Drawing.Size(91, 12)
        Me.lblKeidoSt.TabIndex = 47
        Me.lblKeidoSt.Text = "138.95000000000"
        '
        'lblKeidoEd
        '
        Me.lblKeidoEd.AutoSize = True
        Me.lblKeidoEd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblKeidoEd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblKeidoEd.Location = New System.Drawing.Point(289, 421)
        Me.lblKeidoEd.Name = "lblKeidoEd"
        Me.lblKeidoEd.Size = New System.Drawing.Size(91, 12)
        Me.lblKeidoEd.TabIndex = 48
        Me.lblKeidoEd.Text = "139.41666666667"
        '
        'lblIdoEd
        '
        Me.lblIdoEd.AutoSize = True
        Me.lblIdoEd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblIdoEd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblIdoEd.Location = New System.Drawing.Point(165, 488)
        Me.lblIdoEd.Name = "lblIdoEd"
        Me.lblIdoEd.Size = New System.Drawing.Size(91, 12)
        Me.lblIdoEd.TabIndex = 49
        Me.lblIdoEd.Text = "35.216666666667"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(4, 535)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(418, 3)
        Me.GroupBox5.TabIndex = 50
        Me.GroupBox5.TabStop = False
        '
        'lblIdoMsg
        '
        Me.lblIdoMsg.AutoSize = True
        Me.lblIdoMsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblIdoMsg.ForeColor = System.Drawing.Color.Red
        Me.lblIdoMsg.Location = New System.Drawing.Point(113, 505)
        Me.lblIdoMsg.Name = "lblIdoMsg"
        Me.lblIdoMsg.Size = New System.Drawing.Size(155, 12)
        Me.lblIdoMsg.TabIndex = 51
        Me.lblIdoMsg.Text = "緯度の設定が正しくありません。"
        '
        'lblKeidoMsg
        '
        Me.lblKeidoMsg.AutoSize = True
        Me.lblKeidoMsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblKeidoMsg.ForeColor = System.Drawing.Color.Red
        Me.lblKeidoMsg.Location = New System.Drawing.Point(277, 438)
        Me.lblKeidoMsg.Name = "lblKeidoMsg"
        Me.lblKeidoMsg.Size = New System.Drawing.Size(155, 12)
        Me.lblKeidoMsg.TabIndex = 52
        Me.lblKeidoMsg.Text = "緯度の設定が正しくありません。"
        '
        'lblDateMsg
        '
        Me.lblDateMsg.AutoSize = True
        Me.lblDateMsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDateMsg.ForeColor = System.Drawing.Color.Red
        Me.lblDateMsg.Location = New System.Drawing.Point(140, 297)
        Me.lblDateMsg.Name = "lblDateMsg"
        Me.lblDateMsg.Size = New System.Drawing.Size(150, 12)
        Me.lblDateMsg.TabIndex = 53
        Me.lblDateMsg.Text = "日付の指定が間違っていりす。"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(146, 451)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(17, 12)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "↓"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(256, 444)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(17, 12)
        Me.Label30.TabIndex = 70
        Me.Label30.Text = "→"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(242, 444)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(17, 12)
        Me.Label29.TabIndex = 69
        Me.Label29.Text = "―"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(186, 444)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(17, 12)
        Me.Label28.TabIndex = 68
        Me.Label28.Text = "―"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(174, 444)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 12)
        Me.Label27.TabIndex = 67
        Me.Label27.Text = "―"
        '
        'txtKeidoCnt
        '
        Me.txtKeidoCnt.BackColor = System.Drawing.Color.White
        Me.txtKeidoCnt.ForeColor = System.Drawing.Color.Blue
        Me.txtKeidoCnt.Location = New System.Drawing.Point(203, 441)
        Me.txtKeidoCnt.Name = "txtKeidoCnt"
        Me.txtKeidoCnt.ReadOnly = True
        Me.txtKeidoCnt.Size = New System.Drawing.Size(40, 19)
        Me.txtKeidoCnt.TabIndex = 66
        Me.txtKeidoCnt.Text = "80"
        Me.txtKeidoCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(203, 427)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 12)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "格子数"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(160, 444)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(17, 12)
        Me.Label25.TabIndex = 64
        Me.Label25.Text = "―"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(130, 444)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(17, 12)
        Me.Label24.TabIndex = 63
        Me.Label24.Text = "―"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(146, 444)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(17, 12)
        Me.Label23.TabIndex = 62
        Me.Label23.Text = "┼"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(128, 444)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(17, 12)
        Me.Label22.TabIndex = 61
        Me.Label22.Text = "―"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(116, 444)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 12)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "←"
        '
        'txtIdoCnt
        '
        Me.txtIdoCnt.BackColor = System.Drawing.Color.White
        Me.txtIdoCnt.ForeColor = System.Drawing.Color.Blue
        Me.txtIdoCnt.Location = New System.Drawing.Point(134, 413)
        Me.txtIdoCnt.Name = "txtIdoCnt"
        Me.txtIdoCnt.ReadOnly = True
        Me.txtIdoCnt.Size = New System.Drawing.Size(40, 19)
        Me.txtIdoCnt.TabIndex = 59
        Me.txtIdoCnt.Text = "80"
        Me.txtIdoCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(134, 399)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 12)
        Me.Label20.TabIndex = 58
        Me.Label20.Text = "格子数"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(146, 444)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(17, 12)
        Me.Label19.TabIndex = 57
        Me.Label19.Text = "｜"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(146, 433)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(17, 12)
        Me.Label18.TabIndex = 56
        Me.Label18.Text = "｜"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(146, 386)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = "↑"
        '
        'lblOutTypeIdx
        '
        Me.lblOutTypeIdx.AutoSize = True
        Me.lblOutTypeIdx.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblOutTypeIdx.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOutTypeIdx.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOutTypeIdx.Location = New System.Drawing.Point(45, 167)
        Me.lblOutTypeIdx.Name = "lblOutTypeIdx"
        Me.lblOutTypeIdx.Size = New System.Drawing.Size(22, 24)
        Me.lblOutTypeIdx.TabIndex = 73
        Me.lblOutTypeIdx.Text = "1"
        Me.lblOutTypeIdx.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDATADateSt
        '
        Me.lblDATADateSt.AutoSize = True
        Me.lblDATADateSt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDATADateSt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDATADateSt.Location = New System.Drawing.Point(21, 267)
        Me.lblDATADateSt.Name = "lblDATADateSt"
        Me.lblDATADateSt.Size = New System.Drawing.Size(65, 12)
        Me.lblDATADateSt.TabIndex = 79
        Me.lblDATADateSt.Text = "2008/01/01"
        '
        'lblDATADateEd
        '
        Me.lblDATADateEd.AutoSize = True
        Me.lblDATADateEd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDATADateEd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDATADateEd.Location = New System.Drawing.Point(21, 295)
        Me.lblDATADateEd.Name = "lblDATADateEd"
        Me.lblDATADateEd.Size = New System.Drawing.Size(65, 12)
        Me.lblDATADateEd.TabIndex = 80
        Me.lblDATADateEd.Text = "2008/01/01"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(47, 281)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(17, 12)
        Me.Label33.TabIndex = 81
        Me.Label33.Text = "～"
        '
        'lblIdoKeidoCnt
        '
        Me.lblIdoKeidoCnt.AutoSize = True
        Me.lblIdoKeidoCnt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblIdoKeidoCnt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblIdoKeidoCnt.Location = New System.Drawing.Point(12, 346)
        Me.lblIdoKeidoCnt.Name = "lblIdoKeidoCnt"
        Me.lblIdoKeidoCnt.Size = New System.Drawing.Size(105, 12)
        Me.lblIdoKeidoCnt.TabIndex = 83
        Me.lblIdoKeidoCnt.Text = "256列作成されます。"
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblWarning.Location = New System.Drawing.Point(12, 521)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(21, 12)
        Me.lblWarning.TabIndex = 85
        Me.lblWarning.Text = "    "
        '
        'lblDirKill
        '
        Me.lblDirKill.AutoSize = True
        Me.lblDirKill.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDirKill.Location = New System.Drawing.Point(163, 91)
        Me.lblDirKill.Name = "lblDirKill"
        Me.lblDirKill.Size = New System.Drawing.Size(17, 12)
        Me.lblDirKill.TabIndex = 86
        Me.lblDirKill.Text = "   "
        '
        'lblTimeDirType
        '
        Me.lblTimeDirType.AutoSize = True
        Me.lblTimeDirType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTimeDirType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTimeDirType.Location = New System.Drawing.Point(98, 174)
        Me.lblTimeDirType.Name = "lblTimeDirType"
        Me.lblTimeDirType.Size = New System.Drawing.Size(77, 12)
        Me.lblTimeDirType.TabIndex = 87
        Me.lblTimeDirType.Text = "緯度単位出力"
        Me.lblTimeDirType.Visible = False
        '
        'frm_Kakunin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(428, 584)
        Me.Controls.Add(Me.lblTimeDirType)
        Me.Controls.Add(Me.lblDirKill)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblIdoKeidoCnt)
        Me.Controls.Add(Me.lblDATADateSt)
        Me.Controls.Add(Me.lblDATADateEd)
        Me.Controls.Add(Me.lblOutTypeIdx)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtKeidoCnt)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtIdoCnt)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblDateMsg)
        Me.Controls.Add(Me.lblKeidoMsg)
        Me.Controls.Add(Me.lblIdoMsg)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblIdoEd)
        Me.Controls.Add(Me.lblKeidoEd)
        Me.Controls.Add(Me.lblKeidoSt)
        Me.Controls.Add(Me.lblIdoSt)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.btnGo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblDateEd)
        Me.Controls.Add(Me.lblDateSt)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lblDelFlag)
        Me.Controls.Add(Me.lblJapan2World)
        Me.Controls.Add(Me.lblDKeido)
        Me.Controls.Add(Me.lblDIdo)
        Me.Controls.Add(Me.lblKeido)
        Me.Controls.Add(Me.lblIdo)
        Me.Controls.Add(Me.lblOutType)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblSubFile)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblDir2)
        Me.Controls.Add(Me.lblDir)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label33)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Kakunin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_Kakunin"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDir As System.Windows.Forms.Label
    Friend WithEvents lblDir2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSubFile As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblOutType As System.Windows.Forms.Label
    Friend WithEvents lblKeido As System.Windows.Forms.Label
    Friend WithEvents lblIdo As System.Windows.Forms.Label
    Friend WithEvents lblDIdo As System.Windows.Forms.Label
    Friend WithEvents lblDKeido As System.Windows.Forms.Label
    Friend WithEvents lblJapan2World As System.Windows.Forms.Label
    Friend WithEvents lblDelFlag As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblDateSt As System.Windows.Forms.Label
    Friend WithEvents lblDateEd As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblIdoSt As System.Windows.Forms.Label
    Friend WithEvents lblKeidoSt As System.Windows.Forms.Label
    Friend WithEvents lblKeidoEd As System.Windows.Forms.Label
    Friend WithEvents lblIdoEd As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIdoMsg As System.Windows.Forms.Label
    Friend WithEvents lblKeidoMsg As System.Windows.Forms.Label
    Friend WithEvents lblDateMsg As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtKeidoCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtIdoCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblOutTypeIdx As System.Windows.Forms.Label
    Friend WithEvents lblDATADateSt As System.Windows.Forms.Label
    Friend WithEvents lblDATADateEd As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblIdoKeidoCnt As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblDirKill As System.Windows.Forms.Label
    Friend WithEvents lblTimeDirType As System.Windows.Forms.Label
End Class
