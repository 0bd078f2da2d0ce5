' Runs the whole extraction for frm_AreaSelect when the Go button is pressed. First it checks the
' input, reads the coordinate box, date range and output options into the form's fields and shared
' globals, and shows frm_Kakunin to confirm. It then saves the settings through IniFile and finds
' the start and end files in pRAP_Files by the dates in their names. For each day from pPos_Start
' to pPos_End, and for each time slice of a .rap file, clsRapFile writes a work CSV, one of the
' Get_Aria_RainData* routines extracts it, and the work file is moved or deleted. The chkStop box
' is polled through Application.DoEvents, and a confirmed stop skips the time-series step and the
' completion message.
Imports System.Runtime.InteropServices
Imports System.IO.Directory
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Common

Partial Public Class frm_AreaSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every early exit before the confirm dialog re-enables the four group boxes, btnGo and
    ''' Button4, because they are disabled first. Paths that return before that point leave them
    ''' untouched.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Dim st_Rtn As Integer = SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")

        st_Rtn = -1
        If st_Rtn = 1 Then
            gVersion_Demo = False
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"
        End If
        ' The title set here stays on the form unless the same serial check at the end of the run
        ' returns something other than 1.
        Me.Text = gVersion_String
        Application.DoEvents()


        Dim frmKakunin As Form
        pSubFileName = txtSubFile.Text.Trim
        If pRAP_FilesCnt < 1 Then
            MessageBox.Show("変換ファイルが見つかりません。", "抽出変換処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If txtDir.Text.Trim = "" Then
            MessageBox.Show("変換元の指定が間違っています。", "抽出変換処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' In demo mode the source path in txtDir must be an existing file. Otherwise it must be an
        ' existing directory. The files to process still come from pRAP_Files, whose count was
        ' checked above.
        If gVersion_Demo = True Then
            If System.IO.File.Exists(txtDir.Text.Trim) = False Then
                MessageBox.Show("変換ファイルが見つかりません。", "抽出変換処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        Else
            If System.IO.Directory.Exists(txtDir.Text.Trim) = False Then
                MessageBox.Show("変換ディレクトリが見つかりません。", "抽出変換処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        End If

        lblMsg02.Text = String.Format("処理時間は00秒です。")
        lblMsg03.Text = String.Format("1日分の処理時間は00秒です。")
        Application.DoEvents()

        ' These shared values are read by clsRapFile during extraction, so they must be set before
        ' any of its read or extract calls below.
        clsRapFile.gJapan2World = chkJapan2World.Checked
        pSavePath = txtDir2.Text.Trim

        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        btnGo.Enabled = False
        Button4.Enabled = False

        Dim i As Integer
        Dim pFileCurent As Integer
        Dim pDayCount As Integer
        Dim pCoordCount As Integer = 0

        Dim pFileName As String
        Dim Year_Str As String
        Dim Month_Str As String
        Dim Date_Str As String
        Dim Pvarp1, Pvarp2, Pvarp3, Pvarp4, Pvarp5, Pvarp6, Pvarp7 As String

        ' A coordinate that fails to parse becomes -9999 and is filled from the grid later. pCoordCount
        ' counts the parsed ones (0 to 4). With 0 and output type 0, extraction is skipped for
        ' every slice.
        Try
            pIdoSt = CType(txtIdoSt.Text, Double)
            pCoordCount += 1
        Catch ex As Exception
            pIdoSt = -9999
        End Try
        Try
            pIdoEd = CType(txtIdoEd.Text, Double)
            pCoordCount += 1
        Catch ex As Exception
            pIdoEd = -9999
        End Try
        Try
            pKeidoSt = CType(txtKeidoSt.Text, Double)
            pCoordCount += 1
        Catch ex As Exception
            pKeidoSt = -9999
        End Try
        Try
            pKeidoEd = CType(txtKeidoEd.Text, Double)
            pCoordCount += 1
        Catch ex As Exception
            pKeidoEd = -9999
        End Try

        ' gOutPut_Type is the combo index: 0, 1, 2 or 3 chooses which Get_Aria_RainData routine
        ' runs per slice. Only index 3 builds the mesh first.
        DEF_OUTPUT_DIR = txtDir2.Text.Trim
        clsRapFile.gOutPut_Type = cmbOutType.SelectedIndex

        ' For output type 2 the two counts come from txtDIdo and txtDKeido. Empty or non-numeric
        ' text falls back to 80 each.
        If clsRapFile.gOutPut_Type = 2 Then
            Try
                clsRapFile.gDIdoCnt = CType(txtDIdo.Text, Integer)
            Catch ex As Exception
                clsRapFile.gDIdoCnt = 80
            End Try
            Try
                clsRapFile.gDKeidoCnt = CType(txtDKeido.Text, Integer)
            Catch ex As Exception
                clsRapFile.gDKeidoCnt = 80
            End Try
        End If

        Application.DoEvents()
        ' The glbl* values filled from here to ShowDialog are the plain text and index copies that
        ' the confirm form reads. The coordinate copies keep the raw box text, even when the
        ' numeric value is later filled from the grid.
        frmKakunin = New frm_Kakunin
        glblSubFile = txtSubFile.Text.Trim
        glblDir = txtDir.Text.Trim
        glblDir2 = txtDir2.Text.Trim

        glblOutType = cmbOutType.Text.Trim
        glblOutTypeIdx = cmbOutType.SelectedIndex

        ' Checkbox order sets the priority. chkSaveKeidoDir overrides chkSaveIdoDir, and
        ' chkSaveNoDir overrides both back to 0. With all three checked the value is 0.
        glblOutTimeDirType = 0
        If chkSaveIdoDir.Checked = True Then
            glblOutTimeDirType = 1              'Idoディレクトリ
        End If
        If chkSaveKeidoDir.Checked = True Then
            glblOutTimeDirType = 2              'Keidoディレクトリ
        End If
        If chkSaveNoDir.Checked = True Then
            glblOutTimeDirType = 0              'ディレクトリ無
        End If

        glblDIdo = txtDIdo.Text.Trim
        glblDKeido = txtDKeido.Text.Trim
        glblJapan2World = chkJapan2World.Text.Trim
        If chkJapan2World.Checked = True Then
            glblJapan2WorldIdx = 1
        Else
            glblJapan2WorldIdx = 0
        End If
        glblDelFlag = chkDelFlag.Text.Trim
        If chkDelFlag.Checked = True Then
            glblDelFlagIdx = 1
        Else
            glblDelFlagIdx = 0
        End If
        '===============================================================================
        Dim pDateX As DateTime
        ' The three combo texts are joined as year/month/day and parsed as a DateTime. An
        ' impossible date such as 2014/2/30 fails here, so the day combo gets focus.
        Try
            pDateX = CType(cmbSt1.Text.Trim & "/" & cmbSt2.Text.Trim & "/" & cmbSt3.Text.Trim, DateTime)
            glblDateSt = pDateX.ToString("yyyy/MM/dd")
        Catch ex As Exception
            MessageBox.Show("「開始年月日」が正しく設定されておりません。", "開始日付の確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            btnGo.Enabled = True
            Button4.Enabled = True
            cmbSt3.Focus()
            Return
        End Try
        Try
            pDateX = CType(cmbEd1.Text.Trim & "/" & cmbEd2.Text.Trim & "/" & cmbEd3.Text.Trim, DateTime)
            glblDateEd = pDateX.ToString("yyyy/MM/dd")
        Catch ex As Exception
            MessageBox.Show("「終了年月日」が正しく設定されておりません。", "終了日付の確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            btnGo.Enabled = True
            Button4.Enabled = True
            cmbEd3.Focus()
            Return
        End Try
        '===============================================================================

        Dim pmSg As String
        ' The answer is only recorded in gSAVE_DirCSV_KillFlag. Deleting happens later, after the
        ' confirm dialog and both date searches succeed, so a cancelled or invalid run deletes
        ' nothing.
        pmSg = "[" & txtDir2.Text.Trim & "]ディレクトリ内のCSVファイルをすべて削除してよろしいですか？" & vbNewLine & vbNewLine
        pmSg = pmSg & "([は　い]：すべてのCSVファイルを削除して新規ファイルを作成します。" & vbNewLine
        pmSg = pmSg & "([いいえ]：ファイルが存在した場合は「追加書き」されます。ファイルが存在しない場合は新規作成されます。"

        If MessageBox.Show(pmSg, "削除選択", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            gSAVE_DirCSV_KillFlag = True
        Else
            gSAVE_DirCSV_KillFlag = False
        End If

        glblIdoSt = txtIdoSt.Text.Trim
        glblIdoEd = txtIdoEd.Text.Trim
        glblKeidoSt = txtKeidoSt.Text.Trim
        glblKeidoEd = txtKeidoEd.Text.Trim

        Application.DoEvents()
        ' Each coordinate that failed to parse is filled from the grid read by clsRapFile. The end
        ' value is start plus step times (count minus 1). With a start of 30, a step of 0.5 and 21
        ' points, the end is 30 + 0.5 * 20 = 40.
        If pIdoSt = -9999 Then

            pIdoSt = clsRapFile.gIdo_STart

        End If
        If pIdoEd = -9999 Then
            pIdoEd = clsRapFile.gIdo_STart + clsRapFile.gIdo_Dt * (clsRapFile.gIdo_Cnt - 1)

        End If
        If pKeidoSt = -9999 Then

            pKeidoSt = clsRapFile.gKeido_STart

        End If
        If pKeidoEd = -9999 Then
            pKeidoEd = clsRapFile.gKeido_STart + clsRapFile.gKeido_Dt * (clsRapFile.gKeido_Cnt - 1)

        End If

        Application.DoEvents()
        ' gtxtIdoCnt and gtxtKeidoCnt take the count boxes as they stand right after
        ' Get_Ido_Keido_Counts, so the confirm form sees counts for the filled coordinate range.
        Call Get_Ido_Keido_Counts(pIdoSt, pKeidoSt, pIdoEd, pKeidoEd)
        gtxtIdoCnt = txtIdoCnt.Text.Trim
        gtxtKeidoCnt = txtKeidoCnt.Text.Trim

        Application.DoEvents()
        gLocationXY = Me.Location

        frmKakunin.ShowDialog()

        ' On cancel, the controls are re-enabled and the optional boxes are shown again for the
        ' current output type, the same way the output-type selection does. Then the handler
        ' returns without saving settings.
        If gOk_CancelFlag = False Then

            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            btnGo.Enabled = True
            Button4.Enabled = True
            Me.Cursor = Cursors.Default
            Application.DoEvents()


            frmKakunin.Dispose()
            chkStop.Checked = False
            chkStop.Visible = False

            ' Index 2 shows the two count boxes. Index 3 hides them and disables GroupBox2. For
            ' index 3, GroupBox1 stays enabled only when gDEF_MESH_TYPE is 1, 2 or 3.
            If cmbOutType.SelectedIndex = 2 Then
                toolLblMsg1.Text = "[基準地域１次メッシュ単位[80KmX80Km]時系列]が選択されました。"
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                txtDIdo.Visible = True
                txtDKeido.Visible = True
                lblIdo.Visible = True
                lblKeido.Visible = True
                lblMeshType.Visible = False
            ElseIf cmbOutType.SelectedIndex = 3 Then
                txtDIdo.Visible = False
                txtDKeido.Visible = False
                lblIdo.Visible = False
                lblKeido.Visible = False
                toolLblMsg1.Text = "[基準地域メッシュ(1/2/3次)単位時系列]が選択されました。"
                GroupBox1.Enabled = True
                GroupBox2.Enabled = False
                lblMeshType.Visible = True
                lblMeshType.Text = ""
                If gDEF_MESH_TYPE = 1 Then      '1次メッシュ
                    lblMeshType.Text = "( 1次メッシュ )"
                    toolLblMsg1.Text = ""
                ElseIf gDEF_MESH_TYPE = 2 Then  '2次メッシュ
                    lblMeshType.Text = "( 2次メッシュ )"
                    toolLblMsg1.Text = ""
                ElseIf gDEF_MESH_TYPE = 3 Then  '3次メッシュ
                    lblMeshType.Text = "( 3次メッシュ )"
                    toolLblMsg1.Text = ""
                Else
                    GroupBox1.Enabled = False
                    toolLblMsg1.Text = "メッシュが設定されておりません。"
                End If

            Else
                toolLblMsg1.Text = "[" & cmbOutType.Text.Trim & "]が選択されました。"
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                txtDIdo.Visible = False
                txtDKeido.Visible = False
                lblIdo.Visible = False
                lblKeido.Visible = False
                lblMeshType.Visible = False
            End If
            Return
        Else
            frmKakunin.Dispose()
        End If
        Pvarp1 = ""
        Pvarp2 = ""
        Pvarp3 = ""

        ' The integer combo index becomes its string form through implicit conversion. So the
        ' system section stores the source dir, sub-file text, output dir, output index and folder
        ' type, where Keido overrides Ido as above.
        Pvarp4 = cmbOutType.SelectedIndex

        Pvarp5 = "0"
        If chkSaveIdoDir.Checked = True Then
            Pvarp5 = "1"
        End If
        If chkSaveKeidoDir.Checked = True Then
            Pvarp5 = "2"
        End If
        IniFile.WriteIniSystem_Key(txtDir.Text, _
                        txtSubFile.Text, txtDir2.Text, Pvarp4, Pvarp5)

        ' Pvarp3 to Pvarp7 are reused here for the data section: the Japan2World flag, the delete
        ' flag, the raw start and end date texts and the all-area flag, each flag written as "0"
        ' or "1".
        Pvarp3 = "0"
        If chkJapan2World.Checked = True Then
            Pvarp3 = "1"
        End If
        Pvarp4 = "0"
        If chkDelFlag.Checked = True Then
            Pvarp4 = "1"
        End If
        Pvarp5 = cmbSt1.Text.Trim & "/" & cmbSt2.Text.Trim & "/" & cmbSt3.Text.Trim

        Pvarp6 = cmbEd1.Text.Trim & "/" & cmbEd2.Text.Trim & "/" & cmbEd3.Text.Trim

        Pvarp7 = "0"
        If chkAllArea.Checked = True Then
            Pvarp7 = "1"
        End If

        IniFile.WriteIniData_Key(txtDIdo.Text, txtDKeido.Text, _
                                Pvarp3, Pvarp4, Pvarp5, Pvarp6, Pvarp7, txtIdoSt.Text, txtIdoEd.Text, _
                                txtKeidoSt.Text, txtKeidoEd.Text)
        chkStop.Visible = True
        chkStop.Checked = False
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim pRap_Wk_file As String
        Dim pLineMaxData As Integer = 0
        Dim pOutput_Type As Integer

        pOutput_Type = clsRapFile.gOutPut_Type
        ' This path is only a starting value. Inside the slice loop it is replaced by the per-file
        ' path under pSavePath.
        pRap_Wk_file = ComParam.Get_UserPath() & "\RAP_Temp.CSV"


        ' [0000/00/00 00:00:00]  ( 0/ 0000 )
        lblMsg01.Text = "[0000/00/00 00:00:00]  ( 0/ " & pRAP_FilesCnt.ToString & " )"

        Dim pTime_Start As DateTime = Date.Now
        Dim pTime_Dt As System.TimeSpan = Date.Now - pTime_Start
        Dim pTime_Start2 As DateTime = Date.Now
        Dim pTime_Dt2 As System.TimeSpan = Date.Now - pTime_Start2

        ' These strings parsed as dates above, so these conversions succeed. The file search below
        ' compares them for exact equality with the dates taken from file names.
        Dim pDate_Start As DateTime = CType(cmbSt1.Text.Trim & "/" & cmbSt2.Text.Trim & "/" & cmbSt3.Text.Trim & " 00:00:00", DateTime)
        Dim pDate_End As DateTime = CType(cmbEd1.Text.Trim & "/" & cmbEd2.Text.Trim & "/" & cmbEd3.Text.Trim & " 00:00:00", DateTime)

        Dim pEnabled_Start As Boolean = False
        Dim pPos_Start As Integer = 0
        Dim pEnabled_End As Boolean = False
        Dim pPos_End As Integer = 0

        Dim pVal_Date As DateTime
        Dim pVal_Names As String

        ' The start search takes the first file in pRAP_Files order whose name date equals the
        ' start date. It stops at the first entry that is neither .rap nor .csv, so later files
        ' are never checked.
        For i = 0 To pRAP_FilesCnt - 1
            pVal_Names = clsRapFile.Get_File_Name_Without(pRAP_Files(i))

            If pRAP_Files(i).IndexOf(".rap") > 0 Or pRAP_Files(i).IndexOf(".RAP") > 0 Then

                ' A .rap name holds the year in characters 1 to 4, a one-character month (A, B and
                ' C mean 10, 11 and 12) at index 5, and the day at 6 to 7. For example, R2014B07
                ' becomes 2014/11/07.
                Year_Str = pVal_Names.Substring(1, 4)
                Month_Str = pVal_Names.Substring(5, 1)
                If Month_Str.Trim = "A" Then
                    Month_Str = "10"
                End If
                If Month_Str.Trim = "B" Then
                    Month_Str = "11"
                End If
                If Month_Str.Trim = "C" Then
                    Month_Str = "12"
                End If
                Date_Str = pVal_Names.Substring(6, 2)

            ElseIf pRAP_Files(i).IndexOf(".csv") > 0 Or pRAP_Files(i).IndexOf(".CSV") > 0 Then

                ' A .csv name holds yyyyMMdd in its first eight characters. For example, 20140307
                ' becomes 2014/03/07.
                Year_Str = pVal_Names.Substring(0, 4)
                Month_Str = pVal_Names.Substring(4, 2)
                Date_Str = pVal_Names.Substring(6, 2)                       '=====================================
            Else
                Year_Str = ""
                Month_Str = ""
                Date_Str = ""
                Exit For
            End If
            ' The string is converted to DateTime implicitly. A name whose characters do not form
            ' a date would throw here.
            pVal_Date = (Year_Str.Trim & "/" & Month_Str.Trim & "/" & Date_Str.Trim & " 00:00:00")
            If pDate_Start = pVal_Date Then
                pPos_Start = i
                pEnabled_Start = True
                Exit For
            End If
        Next

        If pEnabled_Start = False Then

            MessageBox.Show("開始年月日の指定に誤りがあります。", "開始年月日の指定確認", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Error)
            gEXEC_Stop_Flag = False
            lblMsg03.Text = ""
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            btnGo.Enabled = True
            Button4.Enabled = True
            chkStop.Checked = False
            chkStop.Visible = False
            Me.Cursor = Cursors.Default
            Button4.Focus()
            Application.DoEvents()
            Return
        End If
        '終了年月日の月日をチェックする=========================================================
        For i = 0 To pRAP_FilesCnt - 1
            pVal_Names = clsRapFile.Get_File_Name_Without(pRAP_Files(i))

            If pRAP_Files(i).IndexOf(".rap") > 0 Or pRAP_Files(i).IndexOf(".RAP") > 0 Then

                Year_Str = pVal_Names.Substring(1, 4)
                Month_Str = pVal_Names.Substring(5, 1)
                If Month_Str.Trim = "A" Then
                    Month_Str = "10"
                End If
                If Month_Str.Trim = "B" Then
                    Month_Str = "11"
                End If
                If Month_Str.Trim = "C" Then
                    Month_Str = "12"
                End If
                Date_Str = pVal_Names.Substring(6, 2)


            ElseIf pRAP_Files(i).IndexOf(".csv") > 0 Or pRAP_Files(i).IndexOf(".CSV") > 0 Then

                Year_Str = pVal_Names.Substring(0, 4)
                Month_Str = pVal_Names.Substring(4, 2)
                Date_Str = pVal_Names.Substring(6, 2)                       '=====================================
            Else
                Year_Str = ""
                Month_Str = ""
                Date_Str = ""
                Exit For
            End If
            pVal_Date = (Year_Str.Trim & "/" & Month_Str.Trim & "/" & Date_Str.Trim & " 00:00:00")
            If pDate_End = pVal_Date Then
                pPos_End = i
                pEnabled_End = True
            ElseIf pDate_End = pVal_Date = False And pEnabled_End = True Then
                Exit For
            End If
        Next
        '======================
        If pEnabled_End = False Then

            MessageBox.Show("終了年月日の指定に誤りがあります。", "終了年月日の指定確認", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Error)
            gEXEC_Stop_Flag = False
            lblMsg03.Text = ""
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            btnGo.Enabled = True
            Button4.Enabled = True
            chkStop.Checked = False
            chkStop.Visible = False
            Me.Cursor = Cursors.Default
            Button4.Focus()
            Application.DoEvents()
            Return
        End If
        '=========================================================================================


        If pOutput_Type = 3 Then
            ' The mesh for output type 3 is built once, before any day, because every
            ' Get_Aria_RainData3 call uses it.
            Call clsRapFile.Make_IdoKeido_Mesh()
        End If
        toolLblMsg1.Text = "抽出変換開始中．．．．"
        If gSAVE_DirCSV_KillFlag = True Then

            lblMsg03.Text = "変換先ディレクトリのファイル(csv)削除中."
            Call clsCommon.Delete_FileAll(pSavePath, "*.CSV")

            ' Besides the output folder, the subfolder named by the start-year text in cmbSt1 is
            ' also cleared of CSV files.
            Call clsCommon.Delete_FileAll(pSavePath & "\" & cmbSt1.Text.Trim, "*.CSV")
            GC.Collect()
        End If
        lblMsg03.Text = ""
        gEXEC_Stop_Flag = False
        Dim p_IntruptFlag As Integer = 0
        pDayCount = 0
        Dim pEnd As Integer = pPos_End - pPos_Start + 1

        ' Each pass is one source file, one day. A .rap file is split into pLineMaxData time
        ' slices, and a .csv file counts as a single slice.
        For i = pPos_Start To pPos_End
            ' chkStop is polled here and after each slice. Application.DoEvents in the loop is
            ' what lets a click on it register during the run. Answering No clears the box and the
            ' flag and continues.
            If chkStop.Checked = True Then
                Me.TopMost = False
                Application.DoEvents()
                If MessageBox.Show("中止してよろしいですか？", "中止確認" _
                                       , MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    p_IntruptFlag = 1   '中止
                    Exit For
                Else
                    gEXEC_Stop_Flag = False
                    chkStop.Checked = False
                End If
            End If
            pTime_Start = Date.Now

            If pRAP_Files(i).IndexOf(".rap") > 0 Or pRAP_Files(i).IndexOf(".RAP") > 0 Then
                pLineMaxData = clsRapFile.Get_TimeIndex_MaxCount(pRAP_Files(i))
            ElseIf pRAP_Files(i).IndexOf(".csv") > 0 Or pRAP_Files(i).IndexOf(".CSV") > 0 Then
                pLineMaxData = 1
            End If

            ' A .rap file reporting zero slices is skipped, but it still counts as a processed day
            ' below.
            If pLineMaxData > 0 Then

                For pFileCurent = 0 To pLineMaxData - 1
                    pTime_Start2 = Date.Now

                    pFileName = clsRapFile.Get_File_Name_Without(pRAP_Files(i)) & ".CSV"
                    clsRapFile.gOKINAWA_FLAG = 0
                    ' clsRapFile.gOKINAWA_FLAG is reset for every slice. It is set to 1 only when
                    ' the output name begins with O.
                    If pFileName.Substring(0, 1) = "O" Then
                        clsRapFile.gOKINAWA_FLAG = 1
                    End If
                    toolLblMsg1.Text = pFileName & " (" & pFileCurent.ToString & ") 抽出中．．．．"
                    Application.DoEvents()

                    ' The work CSV shares the source's base name inside pSavePath. The folder is
                    ' created on first use.
                    pRap_Wk_file = pSavePath & "\" & pFileName
                    If System.IO.Directory.Exists(pSavePath) = False Then
                        System.IO.Directory.CreateDirectory(pSavePath)
                    End If

                    If pRAP_Files(i).IndexOf(".rap") > 0 Or pRAP_Files(i).IndexOf(".RAP") > 0 Then

                        ' Slice pFileCurent of the .rap file is written to the work CSV. A
                        ' negative result leaves only the slice loop. The checked chkStop then
                        ' makes the next poll at the top of the day loop, or the final check, ask
                        ' whether to stop.
                        pRtn = clsRapFile.Read_RAP_DataFile(pRAP_Files(i), pRap_Wk_file, pFileCurent, 0)
                        If pRtn < 0 Then
                            MessageBox.Show(".RAPファイルが見つかりません。", "RAPファイル読み込み処理", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
                            chkStop.Checked = True
                            gEXEC_Stop_Flag = True
                            Exit For
                        End If
                        ' The counter reads (day / days in range). With pPos_Start 3 and pPos_End
                        ' 9 it runs from 1/7 to 7/7.
                        lblMsg01.Text = "[" & clsRapFile.gRAP_DateTime & "] ( " & (pDayCount + 1).ToString & " / " & (pPos_End - pPos_Start + 1).ToString & " )"
                        Application.DoEvents()
                    ElseIf pRAP_Files(i).IndexOf(".csv") > 0 Or pRAP_Files(i).IndexOf(".CSV") > 0 Then

                        lblMsg01.Text = "[" & clsRapFile.Get_File_Name(pRap_Wk_file) & "] ( " & (pDayCount + 1).ToString & " / " & (pPos_End - pPos_Start + 1).ToString & " )"


                        toolLblMsg1.Text = pFileName & " 雨量データ 読み込み中．．．．"
                        Application.DoEvents()
                        ' For a .csv source, the data are read straight from the source file
                        ' instead of a work file.
                        pRap_Wk_file = pRAP_Files(i).Trim
                        Application.DoEvents()
                        pRtn = clsRapFile.FileRead_RAP_Data(pRap_Wk_file, 0)
                        If pRtn < 0 Then
                            MessageBox.Show("RAP.CSVファイルが見つかりません。", "CSVファイル読み込み処理", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
                            chkStop.Checked = True
                            gEXEC_Stop_Flag = True
                            Exit For
                        End If
                    End If

                    If pRAP_Files(i).IndexOf(".rap") > 0 Or pRAP_Files(i).IndexOf(".RAP") > 0 Then

                        pRtn = clsRapFile.Auto_CSVFile_ReName(pRap_Wk_file)

                    ElseIf pRAP_Files(i).IndexOf(".csv") > 0 Or pRAP_Files(i).IndexOf(".CSV") > 0 Then

                        ' After reading, the path is switched back to pSavePath\<name>.CSV, so the
                        ' extraction and the move or delete below act on that path and not on the
                        ' source.
                        pRap_Wk_file = pSavePath & "\" & pFileName
                    End If
                    ' With no typed coordinates and output type 0, each slice jumps to saki1.
                    ' Nothing is extracted, moved or deleted, and only the timing is shown.
                    If pCoordCount = 0 And clsRapFile.gOutPut_Type = 0 Then
                        GoTo saki1

                    End If
                    '============
                    If i = pPos_Start And pFileCurent = 0 Then
                        If pIdoSt = -9999 Then

                            pIdoSt = clsRapFile.gIdo_STart

                        End If
                        If pIdoEd = -9999 Then
                            pIdoEd = clsRapFile.gIdo_STart + clsRapFile.gIdo_Dt * (clsRapFile.gIdo_Cnt - 1)

                        End If
                        If pKeidoSt = -9999 Then

                            pKeidoSt = clsRapFile.gKeido_STart

                        End If
                        If pKeidoEd = -9999 Then
                            pKeidoEd = clsRapFile.gKeido_STart + clsRapFile.gKeido_Dt * (clsRapFile.gKeido_Cnt - 1)

                        End If
                        Application.DoEvents()
                    End If
                    ' pSaveDir ignores chkSaveNoDir. It is "2" whenever chkSaveKeidoDir is
                    ' checked, else "1" when chkSaveIdoDir is checked, else "0".
                    Dim pSaveDir As String = "0"
                    If chkSaveIdoDir.Checked = True Then
                        pSaveDir = "1"
                    End If
                    If chkSaveKeidoDir.Checked = True Then
                        pSaveDir = "2"
                    End If


                    toolLblMsg1.Text = pFileName & " 抽出変換中．．．．"
                    Application.DoEvents()
                    ' Output type 1 is split by pSaveDir into the A, B and C routines. Types 0, 2
                    ' and 3 each have one routine. Any other index extracts nothing.
                    If pOutput_Type = 0 Then

                        Call clsRapFile.Get_Aria_RainData0(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir)

                    ElseIf (pOutput_Type = 1 And pSaveDir = "0") Then

                        Call clsRapFile.Get_Aria_RainData1A(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir)

                    ElseIf (pOutput_Type = 1 And pSaveDir = "1") Then

                        Call clsRapFile.Get_Aria_RainData1B(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir)

                    ElseIf (pOutput_Type = 1 And pSaveDir = "2") Then

                        Call clsRapFile.Get_Aria_RainData1C(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir)

                    ElseIf pOutput_Type = 2 Then

                        Call clsRapFile.Get_Aria_RainData2(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir)

                    ElseIf pOutput_Type = 3 Then

                        Call clsRapFile.Get_Aria_RainData3(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir)

                    End If

                    ' chkDelFlag checked moves the work file through clsRapFile.Move_File_Data,
                    ' otherwise it is deleted. Any exception is swallowed, so a missing or locked
                    ' file does not end the run.
                    Try
                        If chkDelFlag.Checked = True Then
                            clsRapFile.Move_File_Data(pRap_Wk_file)
                            Application.DoEvents()
                        Else
                            System.IO.File.Delete(pRap_Wk_file)
                            Application.DoEvents()
                        End If

                    Catch ex As Exception

                    End Try
saki1:
                    ' pTime_Dt2 measures one slice from pTime_Start2. pTime_Dt measures the whole
                    ' day from pTime_Start, set at the top of the day.
                    pTime_Dt2 = Date.Now - pTime_Start2


                    lblMsg02.Text = String.Format("処理時間は{0}秒です。", CInt(pTime_Dt2.TotalSeconds))

                    Application.DoEvents()
                    ' A Yes here sets p_IntruptFlag. The check after the slice loop then also
                    ' leaves the day loop and goes straight to saki2.
                    If chkStop.Checked = True Then
                        Me.TopMost = False
                        Application.DoEvents()
                        If MessageBox.Show("中止してよろしいですか？", "中止確認" _
                                               , MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            p_IntruptFlag = 1   '中止
                            Exit For
                        Else
                            gEXEC_Stop_Flag = False
                            chkStop.Checked = False
                        End If
                    End If
                Next

            End If
            ' A stop confirmed during the slices ends the days as well.
            If p_IntruptFlag = 1 Then Exit For

            pTime_Dt = Date.Now - pTime_Start

            pDayCount += 1
            lblMsg03.Text = String.Format("1日分の処理時間は{0}秒です。", CInt(pTime_Dt.TotalSeconds))
            Application.DoEvents()
        Next
        '時系列の最終出力
        ' A stopped run writes no time series and ends with the stop message.
        If p_IntruptFlag = 1 Then GoTo saki2
        pDayCount = 0
        Dim pEnd_Time As Integer = pPos_End - pPos_Start + 1
        If pCoordCount = 0 And clsRapFile.gOutPut_Type = 0 Then
            GoTo saki2

        End If
        ' The time-series step reads pSavePath\TEMP.CSV. Only output type 1 with pSaveDir2 "0"
        ' calls Get_Aria_RainData1A_TIME; type 0 and every other combination write nothing here.
        pRap_Wk_file = pSavePath & "\TEMP.CSV"
        If i = pPos_Start Then
            If pIdoSt = -9999 Then

                pIdoSt = clsRapFile.gIdo_STart

            End If
            If pIdoEd = -9999 Then
                pIdoEd = clsRapFile.gIdo_XYData(clsRapFile.gIdo_Cnt - 1)

            End If
            If pKeidoSt = -9999 Then

                pKeidoSt = clsRapFile.gKeido_STart

            End If
            If pKeidoEd = -9999 Then
                pKeidoEd = clsRapFile.gKeido_XYData(clsRapFile.gKeido_Cnt - 1)

            End If
            Application.DoEvents()
        End If
        Dim pSaveDir2 As String = "0"
        If chkSaveIdoDir.Checked = True Then
            pSaveDir2 = "1"
        End If
        If chkSaveKeidoDir.Checked = True Then
            pSaveDir2 = "2"
        End If

        toolLblMsg1.Text = " 時系列CSV抽出変換中．．．．"
        Application.DoEvents()
        If pOutput_Type = 0 Then

        ElseIf (pOutput_Type = 1 And pSaveDir2 = "0") Then

            Call clsRapFile.Get_Aria_RainData1A_TIME(pRap_Wk_file, pIdoSt, pKeidoSt, pIdoEd, pKeidoEd, pOutput_Type, pSaveDir2)

        End If

' Stopped runs, runs with no typed coordinates and output type 0, and finished runs all meet here.
' pTime_Start still holds the start of the last processed day, so lblMsg02 shows the time since
' that day began.
saki2:
        Application.DoEvents()
        pTime_Dt = Date.Now - pTime_Start

        lblMsg02.Text = String.Format("処理時間は{0}秒です。", CInt(pTime_Dt.TotalSeconds))

        Application.DoEvents()
        ' This check asks only when the box was ticked but no stop was confirmed yet, for example
        ' after a read failure set chkStop. A Yes turns the ending into the stopped message.
        If chkStop.Checked = True And p_IntruptFlag = 0 Then
            Me.TopMost = False
            Application.DoEvents()
            If MessageBox.Show("中止してよろしいですか？", "中止確認" _
                                   , MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                p_IntruptFlag = 1   '中止

            Else
                gEXEC_Stop_Flag = False
                chkStop.Checked = False
            End If
        End If

        ' The serial check is repeated. Any result other than 1 switches the title to the demo
        ' tag, while 1 keeps the title set at the start.
        Dim pVer2 As Integer = SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")

        If pVer2 = 1 Then
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"
        End If
        Me.Text = gVersion_String
        Application.DoEvents()

        Me.TopMost = False

        ' p_IntruptFlag alone picks the ending message. A run whose date range held no day still
        ' reports completion.
        If p_IntruptFlag = 0 Then
            toolLblMsg1.Text = "抽出が完了しました。"
            MessageBox.Show("抽出変換が完了しました。", "抽出変換完了", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            toolLblMsg1.Text = "抽出が中止されました。"
            MessageBox.Show("抽出変換が中止されました。", "抽出変換中止", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Everything disabled before the run is restored here, and the stop box is reset and
        ' hidden for the next run.
        gEXEC_Stop_Flag = False
        lblMsg03.ForeColor = Color.Black
        lblMsg03.Text = ""
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        btnGo.Enabled = True
        Button4.Enabled = True
        chkStop.Checked = False
        chkStop.Visible = False
        Me.Cursor = Cursors.Default
        Button4.Focus()
        Application.DoEvents()
    End Sub

End Class
