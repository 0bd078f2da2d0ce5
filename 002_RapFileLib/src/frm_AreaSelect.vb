' Lets the user choose a folder of RAP or CSV grid files (one file in trial mode), set a date
' range, a latitude/longitude area and an output type, and pick an output folder. The Load handler
' fills the combo boxes, restores the last settings from the INI file through clsCreateIniFile,
' and leaves the condition groups and the Go button disabled. Button1_Click gathers the file list
' and hands it to Load_RAP_Files, which reads the period from the first and last file names and
' the grid bounds from the first file. Only when that succeeds are the groups and Go enabled;
' WndProc keeps the window from closing through the system close command.
Partial Public Class frm_AreaSelect
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSt1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIdoSt As System.Windows.Forms.TextBox
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents cmbSt3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSt2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEd3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEd2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEd1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtIdoEd As System.Windows.Forms.TextBox
    Friend WithEvents txtKeidoSt As System.Windows.Forms.TextBox
    Friend WithEvents txtKeidoEd As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents chkAllArea As System.Windows.Forms.CheckBox
    Friend WithEvents toolLblMsg1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDir2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbOutType As System.Windows.Forms.ComboBox
    Friend WithEvents lblKeido As System.Windows.Forms.Label
    Friend WithEvents txtDKeido As System.Windows.Forms.TextBox
    Friend WithEvents lblIdo As System.Windows.Forms.Label
    Friend WithEvents txtDIdo As System.Windows.Forms.TextBox
    Friend WithEvents lblMsg02 As System.Windows.Forms.Label
    Friend WithEvents txtSubFile As System.Windows.Forms.ComboBox
    Friend WithEvents chkDelFlag As System.Windows.Forms.CheckBox
    Friend WithEvents chkJapan2World As System.Windows.Forms.CheckBox
    Friend WithEvents lblMsg03 As System.Windows.Forms.Label
    Friend WithEvents txtIdoCnt As System.Windows.Forms.TextBox
    Friend WithEvents txtKeidoCnt As System.Windows.Forms.TextBox
    Friend WithEvents chkStop As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveNoDir As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveKeidoDir As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveIdoDir As System.Windows.Forms.CheckBox
    Friend WithEvents lblMeshType As System.Windows.Forms.Label

    '以下のコードは、ボタンの閉じる【×】を無効にします。
    '複雑なコードのため、解説は省略
    '////////////////////////////////////////////////////////////////
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_SYSCOMMAND with SC_CLOSE covers the title-bar X, the system menu Close and Alt+F4; it
        ' is dropped, and every other message goes to the base form.
        If m.Msg = &H112 AndAlso m.WParam.ToInt32 = &HF060 Then
            ' Do notthing - if someone tries to close
        Else
            MyBase.WndProc(m)
        End If
    End Sub
    '////////////////////////////////////////////////////////////////


    Private IniFile As New clsCreateIniFile
    Private SirialNumber As New SirialNumbers.clsSirialNumbers

    ''' <summary>
    ''' Last chosen source folder; it is the start folder for the next folder dialog.
    ''' </summary>
    Private pSelectedPath As String        '変更後 HDD
    Private pSubFileName As String = ""   'ファイル名
    ''' <summary>
    ''' File list set by Load_RAP_Files; it is stored even when the count is zero.
    ''' </summary>
    Private pRAP_Files() As String        '変換ファイル一覧
    Private pRAP_FilesCnt As Long         '変換ファイル数
    Private pSavePath As String           '出力先
    ''' <summary>
    ''' Return code of the last grid-file read; a negative value stops Load_RAP_Files before the
    ''' controls are enabled.
    ''' </summary>
    Private pRtn As Integer


    Private Sub frm_AreaSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The serial-number result picks the title text and sets gVersion_Demo; trial mode limits
        ' the source to one file in Button1_Click.
        Dim Ret As Integer
        '// 製造番号(シリアル番号)記録ファイルの読み込み
        '//==========================================================
        Ret = Me.SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")
        Ret = -1


        If Ret = 1 Then
            gVersion_Demo = False
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & ""
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"
        End If
        Me.Text = gVersion_String
        Application.DoEvents()

        ' Showing the form as TopMost and then clearing TopMost brings it to the front once
        ' without keeping it above other windows.
        Me.Visible = True
        Me.Show()
        TopMost = True
        Application.DoEvents()
        ShowInTaskbar = True
        Me.Text = gVersion_String & " [範囲指定 抽出変換]"
        WindowState = FormWindowState.Normal
        TopMost = False
        Application.DoEvents()

        Dim i As Integer
        Dim strTemp As String
        Dim strTemp1 As String
        Dim strTemp2 As String
        Dim strTemp3 As String
        Dim strTemp4 As String
        Dim strTemp5 As String
        Dim strTemp6 As String
        Dim strTemp7 As String
        Dim strTemp8 As String
        Dim strKeidoSt As String
        Dim strKeidoEd As String

        '2020/10/22
        gDEF_MESH_TYPE = 0 '2020/10/22 0.5 = 0 1 = 1 2 = 2 3 = 3

        ' The loaded mesh data is cleared, because RAP extraction reads whole input files and not
        ' mesh units.
        gLoad_MeshData1 = Nothing
        gLoad_MeshData2 = Nothing
        gLoad_MeshData3 = Nothing
        'RAP抽出はメッシュ単位の読み込みが不要

        lblMeshType.Text = ""
        lblMeshType.Visible = False
        '2020/10/22 ===========================================================
        '2020/10/22 メッシュ無しの場合は基準地域メッシュの種類は使用しない
        '2020/10/22 これ以上に必要コードは見当たらない
        '2020/10/22 ===========================================================

        txtSubFile.Items.Clear()
        ' The selected entry is used as the file extension for the file dialog filter and the
        ' folder search in Button1_Click.
        txtSubFile.Items.Add("RAP")
        txtSubFile.Items.Add("CSV")
        txtSubFile.SelectedIndex = 0
        'RAP抽出は入力ファイル単位で処理、CSVも追加する


        chkJapan2World.Checked = True

        'エリア指定の初期値を設定する'///////////////////////////////////////////////////
        '//==========================================================
        '//----------------------------------------------------------
        '//コンボボックスにデータをセット

        '////////////////////
        Dim xYear As Integer = CInt(String.Format("{0:yyyy}", Date.Now))
        cmbSt1.Items.Clear()
        cmbSt2.Items.Clear()
        cmbSt3.Items.Clear()
        cmbEd1.Items.Clear()
        cmbEd2.Items.Clear()
        cmbEd3.Items.Clear()

        ' Years are counted down from the current year, and only years of 2005 or earlier are
        ' added. The loop ends after 1988 is added or after 50 steps. In 2024 the list runs from
        ' 2005 down to 1988 (18 entries), and index 0 selects 2005.
        i = 0
        Do While (True)
            If (xYear - i) <= 2005 Then
                cmbSt1.Items.Add(CStr(xYear - i).Trim())
                cmbEd1.Items.Add(CStr(xYear - i).Trim())
            End If

            If (xYear - i) <= 1988 Then
                Exit Do
            End If

            i = i + 1
            If (i > 50) Then
                Exit Do
            End If
        Loop

        cmbSt1.SelectedIndex = 0
        cmbEd1.SelectedIndex = 0

        i = 1
        Do While (i <= 12)
            ' "{0,2:#0}" pads to width 2 and Trim removes the padding, so months show as "1" to
            ' "12" with no leading zero; the INI restore below relies on this form.
            cmbSt2.Items.Add(String.Format("{0,2:#0}", i).Trim())
            cmbEd2.Items.Add(String.Format("{0,2:#0}", i).Trim())
            i = i + 1
        Loop

        cmbSt2.SelectedIndex = 0
        cmbEd2.SelectedIndex = 0

        i = 1
        Do While (i <= 31)
            cmbSt3.Items.Add(String.Format("{0,2:#0}", i).Trim())
            cmbEd3.Items.Add(String.Format("{0,2:#0}", i).Trim())
            i = i + 1
        Loop

        cmbSt3.SelectedIndex = 0
        cmbEd3.SelectedIndex = 0
        '//----------------------------------------------------------
        gDATA_DateSt = CDate(cmbSt1.Text.Trim() & "/" & cmbSt2.Text.Trim() & "/" & cmbSt3.Text.Trim() & " 00:00:00")
        gDATA_DateEd = CDate(cmbEd1.Text.Trim() & "/" & cmbEd2.Text.Trim() & "/" & cmbEd3.Text.Trim() & " 00:00:00")

        chkAllArea.Checked = True
        txtIdoSt.Text = "*"
        txtIdoEd.Text = "*"
        txtKeidoSt.Text = "*"
        txtKeidoEd.Text = "*"
        '//==========================================================

        '出力データ形式'///////////////////////////////////////////////////
        cmbOutType.Items.Clear()

        cmbOutType.Items.Add("指定範囲の緯度経度マトリックス(日付_時間.CSV)")
        cmbOutType.Items.Add("指定範囲の時系列")
        cmbOutType.Items.Add("基準地域１次メッシュ単位[80KmX80Km]時系列(緯度x経度.CSV)")
        ' The fourth output type is offered only when mesh support is on, so the list holds three
        ' or four entries.
        If gMESH_ONOFF_FLAG = True Then
            cmbOutType.Items.Add("基準地域メッシュ(1/2/3次)単位時系列(1次メッシュ番号.CSV)")
        End If
        cmbOutType.SelectedIndex = 0
        '//==========================================================

        txtDIdo.Visible = False
        txtDKeido.Visible = False
        lblIdo.Visible = False
        lblKeido.Visible = False
        '2017/06/02
        chkStop.Checked = False
        chkStop.Visible = False
        '//=============================================================
        lblMsg02.Text = String.Format("処理時間は00秒です。")
        lblMsg03.Text = String.Format("1日分の処理時間は00秒です。")
        txtSubFile.Text = pSubFileName.Trim()
        toolLblMsg1.Text = ""
        txtDir2.Text = DEF_OUTPUT_DIR.Trim()

        '/////////////////////////////////////////////////////////
        If gVersion_Demo = True Then
            GroupBox3.Text = "RAPファイル指定(お試し版はディレクトリ指定ができません)"
        End If

        strTemp = ""
        strTemp1 = ""
        strTemp2 = ""
        strTemp3 = ""
        strTemp4 = ""
        strTemp5 = ""
        strTemp6 = ""
        strTemp7 = ""
        strTemp8 = ""
        strKeidoSt = ""
        strKeidoEd = ""

        ' The system key fills strTemp to strTemp4 in this order: source folder, extension, output
        ' folder, output type and save-folder mode.
        Call Me.IniFile.ReadIniSystem_Key(strTemp,
        strTemp1,
        strTemp2,
        strTemp3,
        strTemp4)

        txtDir.Text = strTemp.Trim()
        pSelectedPath = strTemp.Trim() '最終処理フォルダ
        txtSubFile.Text = strTemp1.Trim()
        txtDir2.Text = strTemp2.Trim()
        DEF_OUTPUT_DIR = strTemp2.Trim()


        Try
            ' A stored type of 3 maps to 0. Any other value is used as the index, and text that is
            ' not a number or an index past the list, such as 5, throws and is caught, giving 0.
            If CInt(strTemp3) = 3 Then
                cmbOutType.SelectedIndex = 0
            Else
                cmbOutType.SelectedIndex = CInt(strTemp3)
            End If
        Catch ex As Exception
            cmbOutType.SelectedIndex = 0
        End Try

        ' No-subfolder is checked first; a stored "1" also checks the latitude option and "2" the
        ' longitude option.
        chkSaveNoDir.Checked = True
        If strTemp4.Trim() = "1" Then
            chkSaveIdoDir.Checked = True
        ElseIf strTemp4.Trim() = "2" Then
            chkSaveKeidoDir.Checked = True
        End If

        '/////////////////////////////////////////////////////////
        Call Me.IniFile.ReadIniData_Key(strTemp,
                                        strTemp1,
                                        strTemp2,
                                        strTemp3,
                                        strTemp4,
                                        strTemp5,
                                        strTemp6,
                                        strTemp7,
                                        strTemp8,
                                        strKeidoSt,
                                        strKeidoEd)

        txtDIdo.Text = strTemp.Trim()
        ' An empty step falls back to 80 for both latitude and longitude.
        If txtDIdo.Text.Trim() = "" Then
            txtDIdo.Text = "80"
        End If
        txtDKeido.Text = strTemp1.Trim()
        If txtDKeido.Text.Trim() = "" Then
            txtDKeido.Text = "80"
        End If


        ' Only an exact "0" clears the Japan-to-world option; an empty or any other value leaves
        ' it checked.
        If strTemp2.Trim() = "0" Then
            chkJapan2World.Checked = False
        Else
            chkJapan2World.Checked = True
        End If

        If strTemp3.Trim() = "1" Then
            chkDelFlag.Checked = True
        Else
            chkDelFlag.Checked = False
        End If

        '///////////////////////////////////////////////
        Try
            ' Each date part is set in its own Try, so a date that cannot be parsed sets only that
            ' combo to index 0. CInt removes the leading zero from MM and dd, so "03" becomes "3"
            ' and matches the combo items.
            cmbSt1.Text = String.Format("{0:yyyy}", CType(strTemp4, Date)).Trim()
        Catch ex As Exception
            cmbSt1.SelectedIndex = 0
        End Try

        Try
            cmbSt2.Text = CInt(String.Format("{0:MM}", CType(strTemp4, Date)).Trim()).ToString().Trim()
        Catch ex As Exception
            cmbSt2.SelectedIndex = 0
        End Try

        Try
            cmbSt3.Text = CInt(String.Format("{0:dd}", CType(strTemp4, Date)).Trim()).ToString().Trim()
        Catch ex As Exception
            cmbSt3.SelectedIndex = 0
        End Try


        Try
            cmbEd1.Text = String.Format("{0:yyyy}", CType(strTemp5, Date)).Trim()
        Catch ex As Exception
            cmbEd1.SelectedIndex = 0
        End Try

        Try
            cmbEd2.Text = CInt(String.Format("{0:MM}", CType(strTemp5, Date)).Trim()).ToString().Trim()
        Catch ex As Exception
            cmbEd2.SelectedIndex = 0
        End Try

        Try
            cmbEd3.Text = CInt(String.Format("{0:dd}", CType(strTemp5, Date)).Trim()).ToString().Trim()
        Catch ex As Exception
            cmbEd3.SelectedIndex = 0
        End Try


        ' Only "1" selects all areas; any other value, including empty, clears the check.
        If strTemp6.Trim() = "1" Then
            chkAllArea.Checked = True
        Else
            chkAllArea.Checked = False
        End If

        txtIdoSt.Text = strTemp7.Trim()
        txtIdoEd.Text = strTemp8.Trim()

        txtKeidoSt.Text = strKeidoSt.Trim()
        txtKeidoEd.Text = strKeidoEd.Trim()


        If gVersion_Demo = True Then
            toolLblMsg1.Text = "ファイルを指定してください。"
        Else
            toolLblMsg1.Text = "ディレクトリを指定してください。"
        End If

        txtIdoCnt.Text = ""
        txtKeidoCnt.Text = ""

        '//=============================================================
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        GroupBox4.Enabled = False

        Me.btnGo.Enabled = False
    End Sub

    ' ***************************************************************
    '   変換元の指定 「...」
    ' ***************************************************************
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim vExt As String = txtSubFile.Text.Trim
        Dim vFiles() As String = Nothing
        Dim vCnt As Long = 0

        ' Trial mode takes one file from an open dialog; otherwise a folder is chosen, and its
        ' files and those of its subfolders are collected.
        If gVersion_Demo = True Then
            ' お試し版は1ファイルのみ
            Dim typOFD As New OpenFileDialog
            ' For "RAP" the filter shows *.RAP files first and all files as the second choice.
            typOFD.Filter = vExt & "ファイル(*." & vExt & ")|*." & vExt & "|すべてのファイル(*.*)|*.*"
            typOFD.Title = "開くファイルを選択してください"
            typOFD.RestoreDirectory = True
            typOFD.CheckFileExists = True
            If typOFD.ShowDialog() <> DialogResult.OK Then Exit Sub
            txtDir.Text = typOFD.FileName
            vFiles = New String() {typOFD.FileName}
            vCnt = 1
        Else
            Dim vPath As String = pSelectedPath
            Dim vFolders() As String = Nothing
            Dim vFolderCnt As Long = 0
            ComParam.SelectFolderBrowserDialog(Me, vPath)
            ' An empty path after the dialog ends the handler and leaves the previous source
            ' unchanged.
            If vPath.Trim = "" Then Exit Sub
            txtDir.Text = vPath
            pSelectedPath = vPath
            ' The same vFiles and vCnt are passed for the root folder and then for each subfolder
            ' returned by RAP_GetSubfolders.
            clsRapFile.RAP_GetAllFiles(vPath, "*." & vExt, vFiles, vCnt)
            clsRapFile.RAP_GetSubfolders(vPath, vFolders, vFolderCnt)
            For i As Integer = 0 To CInt(vFolderCnt) - 1
                clsRapFile.RAP_GetAllFiles(vFolders(i), "*." & vExt, vFiles, vCnt)
            Next
        End If
        Load_RAP_Files(vFiles, vCnt)
    End Sub

    ' 変換ファイルの期間と先頭ファイルの格子範囲を読み込み、抽出条件の入力を可能にする
    Public Sub Load_RAP_Files(ByVal aFiles() As String, ByVal aCnt As Long)
        pRAP_Files = aFiles
        pRAP_FilesCnt = aCnt
        ' With no files the controls stay disabled and only a message is shown.
        If aCnt < 1 Then
            toolLblMsg1.Text = "変換ファイルが見つかりません。"
            Exit Sub
        End If
        Try
            gDATA_DateSt = Get_File_Date(aFiles(0))
            gDATA_DateEd = Get_File_Date(aFiles(CInt(aCnt) - 1))
            ' The Japan-to-world flag is set before the read, so the grid arrays are built with
            ' the current checkbox state.
            clsRapFile.gJapan2World = chkJapan2World.Checked
            ' A .RAP file is read through a temporary CSV in the user folder. Any other extension
            ' goes to FileRead_RAP_Data, with 0 as the last argument in both calls.
            If System.IO.Path.GetExtension(aFiles(0)).ToUpper = ".RAP" Then
                pRtn = clsRapFile.Read_RAP_DataFile(aFiles(0), ComParam.Get_UserPath() & "\RAP_Temp.CSV", 0)
            Else
                pRtn = clsRapFile.FileRead_RAP_Data(aFiles(0), 0)
            End If
            ' A negative return leaves the groups and Go disabled without changing the status
            ' text.
            If pRtn < 0 Then Exit Sub
            ' The area bounds are the first and last entries of the latitude and longitude grid
            ' arrays.
            pIdoSt = clsRapFile.gIdo_XYData(0)
            pIdoEd = clsRapFile.gIdo_XYData(clsRapFile.gIdo_Cnt - 1)
            pKeidoSt = clsRapFile.gKeido_XYData(0)
            pKeidoEd = clsRapFile.gKeido_XYData(clsRapFile.gKeido_Cnt - 1)
        Catch ex As Exception
            toolLblMsg1.Text = "変換ファイルが読み込めません。"
            Exit Sub
        End Try

        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox4.Enabled = True
        btnGo.Enabled = True
        ' The status line shows the period in yyyy/MM/dd form and the count, for example "[start -
        ' end] 12ファイル".
        toolLblMsg1.Text = "[" & gDATA_DateSt.ToString("yyyy/MM/dd") & " - " & gDATA_DateEd.ToString("yyyy/MM/dd") & "] " & aCnt.ToString & "ファイル"
    End Sub

    ' ファイル名の日付 (RAP: 1文字目の後に年4桁・月1桁(A/B/C = 10/11/12)・日2桁、CSV: yyyyMMdd)
    Private Function Get_File_Date(ByVal aFile As String) As Date
        ' The date comes from fixed positions in the name without its extension.
        Dim vName As String = clsRapFile.Get_File_Name_Without(aFile)
        If System.IO.Path.GetExtension(aFile).ToUpper = ".RAP" Then
            ' For RAP, characters 1 to 4 give the year, character 5 the month and characters 6 to
            ' 7 the day. The month comes from its position in "123456789ABC" plus one, so "B"
            ' gives 11. A character not in that string gives month 0, and the Date constructor
            ' throws.
            Return New Date(CInt(vName.Substring(1, 4)), "123456789ABC".IndexOf(vName.Substring(5, 1)) + 1, CInt(vName.Substring(6, 2)))
        End If
        ' For any other extension the first eight characters are read as year, month and day.
        Return New Date(CInt(vName.Substring(0, 4)), CInt(vName.Substring(4, 2)), CInt(vName.Substring(6, 2)))
    End Function

    ' ***************************************************************
    '   変換先の指定 「...」
    ' ***************************************************************
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The dialog starts at the current output folder, and the text box changes only when the
        ' returned path is not empty.
        Dim vPath As String = txtDir2.Text.Trim
        ComParam.SelectFolderBrowserDialog(Me, vPath)
        If vPath.Trim <> "" Then txtDir2.Text = vPath
    End Sub

End Class
