''' <summary>
''' A confirmation dialog that, on load, copies extraction settings held in shared g-prefixed
''' globals into its labels, checks them, and records any failure in pParam_NG. WndProc blocks
''' moving the window and the system close command, so the window stays at gLocationXY. The user
''' leaves through one of two buttons. Button4 sets gOk_CancelFlag to False. btnGo sets it to True
''' unless a check failed. btnGo is also disabled at the end of Load whenever pParam_NG is -1, so
''' the checks in Load must run before either button can act.
''' </summary>
Public Class frm_Kakunin
    ''' <summary>
    ''' Used only by the date checks below. Its IsDate receives year, month and day as separate
    ''' integers.
    ''' </summary>
    Private clsCommon As New clsComParameter                   ' 汎用ルーチン郡

    ''' <summary>
    ''' Zero means every check in Load passed and -1 means at least one failed. Load resets it to 0
    ''' before checking, and btnGo_Click reads it again before accepting.
    ''' </summary>
    Private pParam_NG As Integer = 0

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_MOVE As Integer = &HF010

        '画面の移動は不可とする（位置固定）
        If m.Msg = WM_SYSCOMMAND AndAlso (m.WParam.ToInt32() And &HFFF0) = SC_MOVE Then
            ' The low four bits of WParam are masked off before the compare, so move requests from
            ' both the mouse and the keyboard match SC_MOVE. Returning without calling the base
            ' handler drops the request.
            m.Result = IntPtr.Zero
            Return
        End If
        '閉じるボタン・Alt + F4も無効とする
        If m.Msg = WM_SYSCOMMAND AndAlso m.WParam.ToInt32() = &HF060 Then
            ' &HF060 is SC_CLOSE. Dropping it here disables the close box and Alt+F4. Unlike the
            ' move test, this compare is made without the mask.
            Return
        End If

        ' Every other message gets the default handling.
        MyBase.WndProc(m)
    End Sub

    Private Sub frm_Kakunin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form is shown, and DoEvents is pumped, inside Load so that it is painted before the
        ' checks below fill in the labels.
        Me.Visible = True
        Me.Show()
        ' ウィンドウを最前面に表示
        TopMost = True
        Application.DoEvents()

        ShowInTaskbar = True
        Me.Text = gVersion_String & " [抽出変換の確認]"
        WindowState = FormWindowState.Normal        ' 元に戻す
        Application.DoEvents()

        '                                           ' ===>START     画面入力チェック
        pParam_NG = 0
        ' The position comes from the shared gLocationXY and cannot be changed afterwards because
        ' of WndProc.
        Me.Location = gLocationXY

        ' アメダス元データの拡張子
        lblSubFile.Text = glblSubFile.Trim

        Dim iIdoCnt As Integer          ' 格子数(緯度)
        Dim iKeidoCnt As Integer        ' 格子数(経度)

        ' お試し版の場合
        If gVersion_Demo = True Then
            Label1.Text = "抽出変換の確認 [お試し版]"
            Label2.Text = "抽出変換元のファイル指定："
        End If

        ' 抽出変換元のディレクトリ指定
        lblDir.Text = glblDir.Trim
        ' An empty source directory is shown in red as not specified and fails validation. The
        ' destination directory below follows the same rule.
        If glblDir.Trim = "" Then
            lblDir.ForeColor = Drawing.Color.Red
            lblDir.Text = "指定されておりません。"
            pParam_NG = -1
        End If

        ' 抽出変換先のディレクトリ指定
        lblDir2.Text = glblDir2.Trim
        If glblDir2.Trim = "" Then
            lblDir2.ForeColor = Drawing.Color.Red
            lblDir2.Text = "指定されておりません。"
            pParam_NG = -1
        End If
        lblDirKill.Text = "[ 削除・新規作成 ]"
        ' Only a False gSAVE_DirCSV_KillFlag switches the label to the append wording.
        If gSAVE_DirCSV_KillFlag = False Then
            lblDirKill.Text = "[ 追加書き ]"
        End If

        ' 抽出変換先のメッシュ数
        lblIdoKeidoCnt.Text = ""

        ' 出力書式タイプ
        lblOutType.Text = glblOutType.Trim
        lblTimeDirType.Visible = False

        ' Output type 1 hides the mesh labels and shows the time and directory type text. A
        ' glblOutTimeDirType other than 0, 1 or 2 leaves that label with its design-time text.
        ' Types 2 and 3 compute block counts, and every other type only hides labels.
        If glblOutTypeIdx = 1 Then
            lblIdo.Visible = False
            lblKeido.Visible = False
            lblDIdo.Visible = False
            lblDKeido.Visible = False
            lblTimeDirType.Visible = True
            If glblOutTimeDirType = 0 Then
                lblTimeDirType.Text = "緯度x経度単位出力   出力ファイル名 : 緯度x経度.csv"
            ElseIf glblOutTimeDirType = 1 Then
                lblTimeDirType.Text = "緯度単位出力(高速)  出力ファイル名 : 年_緯度.csv"
            ElseIf glblOutTimeDirType = 2 Then
                lblTimeDirType.Text = "経度単位出力(高速)  出力ファイル名 : 年_経度.csv"
            End If
        ElseIf glblOutTypeIdx = 2 Then
            lblDIdo.Text = glblDIdo.Trim
            lblDKeido.Text = glblDKeido.Trim
            Try
                ' Round up so a partial block still counts. For example, 80 cells with a divisor
                ' of 30 gives Int(2.67) = 2, and 80 Mod 30 = 20, so the count becomes 3. A zero or
                ' non-numeric value throws, and the catch leaves the count text empty and refuses
                ' OK.
                iKeidoCnt = Int(gtxtKeidoCnt / glblDKeido)      ' 格子数(経度)
                If CInt(gtxtKeidoCnt) Mod CInt(glblDKeido) > 0 Then
                    iKeidoCnt += 1
                End If
                iIdoCnt = Int(gtxtIdoCnt / glblDIdo)            ' 格子数(緯度)
                If CInt(gtxtIdoCnt) Mod CInt(glblDIdo) > 0 Then
                    iIdoCnt += 1
                End If
                lblIdoKeidoCnt.Text = CStr(iKeidoCnt * iIdoCnt).Trim + "ファイル作成されます。"
            Catch ex As Exception
                pParam_NG = -1
            End Try
        ElseIf glblOutTypeIdx = 3 Then
            lblIdo.Visible = False
            lblKeido.Visible = False
            lblDIdo.Visible = False
            lblDKeido.Visible = False
            lblDIdo.Text = glblDIdo.Trim
            lblDKeido.Text = glblDKeido.Trim
            Try
                iKeidoCnt = Int(gtxtKeidoCnt / glblDKeido)
                If CInt(gtxtKeidoCnt) Mod CInt(glblDKeido) > 0 Then
                    iKeidoCnt += 1
                End If
                iIdoCnt = Int(gtxtIdoCnt / glblDIdo)
                If CInt(gtxtIdoCnt) Mod CInt(glblDIdo) > 0 Then
                    iIdoCnt += 1
                End If
                lblIdoKeidoCnt.Text = CStr(iKeidoCnt * iIdoCnt).Trim + "列作成されます。"
            Catch ex As Exception
                ' ここはから
            End Try
        Else
            lblIdo.Visible = False
            lblKeido.Visible = False
            lblDIdo.Visible = False
            lblDKeido.Visible = False
        End If

        ' 出力書式タイプ番号
        lblOutTypeIdx.Text = (glblOutTypeIdx + 1).ToString.Trim

        ' 2003年5月以前の日本測地系を世界測地系に変換する。
        lblJapan2World.Text = glblJapan2World.Trim
        ' When the source extension is CSV, the conversion label is hidden. For other sources,
        ' index 0 greys it out.
        If glblSubFile.Trim = "CSV" Then
            lblJapan2World.Visible = False
        Else
            If glblJapan2WorldIdx = 0 Then
                lblJapan2World.Enabled = False
            End If
        End If

        ' すべての緯度/経度範囲の[日付_時間.CSV]ファイルを残す
        lblDelFlag.Text = glblDelFlag.Trim
        If glblDelFlagIdx = 0 Then
            lblDelFlag.Enabled = False
        End If

        ' 日付範囲指定確認
        lblDateSt.Text = glblDateSt.Trim
        lblDateEd.Text = glblDateEd.Trim

        ' DATAファイル上に保存されている開始終了年月日
        Try
            lblDATADateSt.Text = gDATA_DateSt.ToString("yyyy/MM/dd")
            lblDATADateEd.Text = gDATA_DateEd.ToString("yyyy/MM/dd")
            lblDateMsg.Text = ""
            ' All three date checks write to the same lblDateMsg, so when several fail only the
            ' last message is shown.
            If CDate(glblDateSt.Trim) > CDate(glblDateEd.Trim) Then
                lblDateMsg.Text = "日付の指定が間違っていりす。"
                pParam_NG = -1
            End If
            ' The year, month and day are cut from fixed positions 0, 5 and 8. The string
            ' therefore has to be laid out like yyyy/MM/dd. A shorter string throws in Substring
            ' and falls into the catch below.
            If clsCommon.IsDate(CInt(glblDateSt.Substring(0, 4)), CInt(glblDateSt.Substring(5, 2)), CInt(glblDateSt.Substring(8, 2))) = False Then
                lblDateMsg.Text = "開始日付が正しくありません。"
                pParam_NG = -1
            End If
            If clsCommon.IsDate(CInt(glblDateEd.Substring(0, 4)), CInt(glblDateEd.Substring(5, 2)), CInt(glblDateEd.Substring(8, 2))) = False Then
                lblDateMsg.Text = "終了日付が正しくありません。"
                pParam_NG = -1
            End If
        Catch exx As Exception
            lblDateMsg.Text = "開始終了日付が正しくありません。"
            pParam_NG = -1
        End Try

        ' Only the start date is compared with the range stored in the DATA file. The end date is
        ' not checked here. A start date that is no date was reported above.
        Try
            If gDATA_DateSt <= CDate(glblDateSt.Trim) And CDate(glblDateSt.Trim) <= gDATA_DateEd Then
                ' OK
            Else
                ' 対象なし
                lblDateMsg.Text = "抽出する日付が見つかりません。"
                pParam_NG = -1
            End If
        Catch exx As Exception
            ' No message is written here. The text from the earlier date checks stays in place.
            pParam_NG = -1
        End Try

        ' 緯度:1次メッシュ切り出し範囲
        lblIdoSt.Text = glblIdoSt.Trim          '35.66666666666667
        lblIdoEd.Text = glblIdoEd.Trim          '35.21666666666667
        Try
            lblIdoMsg.Text = ""
            ' A "*" on either end skips the order check. Otherwise the start latitude must not be
            ' below the end latitude, so a start of 35.6 with an end of 35.2 passes and the
            ' reverse fails.
            If glblIdoSt.Trim <> "*" And glblIdoEd.Trim <> "*" Then
                If CDbl(glblIdoSt.Trim) < CDbl(glblIdoEd.Trim) Then
                    lblIdoMsg.Text = "緯度の設定が正しくありません。"
                    pParam_NG = -1
                End If
            End If
        Catch exx As Exception
            ' A value that is neither "*" nor a number throws in CDbl and is reported as a bad
            ' latitude.
            lblIdoMsg.Text = "緯度の設定が正しくありません。"
            pParam_NG = -1
        End Try

        ' 経度:1次メッシュ切り出し範囲
        lblKeidoSt.Text = glblKeidoSt.Trim      '138.95000000000
        lblKeidoEd.Text = glblKeidoEd.Trim      '139.41666666667
        Try
            lblKeidoMsg.Text = ""
            If glblKeidoSt.Trim <> "*" And glblKeidoEd.Trim <> "*" Then
                ' For longitude the order is reversed: the start must not exceed the end. For
                ' example, a start of 138.95 with an end of 139.41 passes.
                If CDbl(glblKeidoSt.Trim) > CDbl(glblKeidoEd.Trim) Then
                    lblKeidoMsg.Text = "経度の設定が正しくありません。"
                    pParam_NG = -1
                End If
            End If
        Catch exx As Exception
            lblKeidoMsg.Text = "経度の設定が正しくありません。"
            pParam_NG = -1
        End Try

        ' 緯度/経度 格子数
        txtIdoCnt.Text = gtxtIdoCnt.Trim
        txtKeidoCnt.Text = gtxtKeidoCnt.Trim

        ' 出力ファイル数の確認
        lblWarning.Text = ""
        If glblOutTypeIdx = 1 Then
            ' The counts are converted to Long before multiplying, so 80 by 100 shows 8000 files
            ' and a large product is not limited to the Integer range.
            lblWarning.Text = (CLng(gtxtIdoCnt) * CLng(gtxtKeidoCnt)).ToString.Trim + " ファイル作成されます。"
        ElseIf glblOutTypeIdx = 2 Then
            ' Type 2 reuses iIdoCnt and iKeidoCnt from the earlier block. If that block threw, one
            ' or both are still 0 and the warning shows 0. Other types leave the warning blank.
            lblWarning.Text = (CLng(iIdoCnt) * CLng(iKeidoCnt)).ToString.Trim + " ファイル作成されます。"
        End If

        If pParam_NG = -1 Then
            ' This disables btnGo, so with a failed check the dialog can only be left through
            ' Button4.
            btnGo.Enabled = False
        End If
        '                                           ' ===>END       画面入力チェック
        '---------------------------------------------------------------------------------------
    End Sub
    '------------------------------------------------------------------------------------------
    ' 終了
    '------------------------------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' 保存しない
        gOk_CancelFlag = False
        ' Cancelling does not look at pParam_NG.
        Me.Close()
    End Sub
    '----------------------------------------------------------------------------------------------
    ' 確認画面のＯＫボタン押下時の動作
    '----------------------------------------------------------------------------------------------
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' 実行する
        gOk_CancelFlag = True
        ' pParam_NG is checked again here, so even if btnGo were clicked while a check had failed,
        ' gOk_CancelFlag would still end up False.
        If pParam_NG = -1 Then
            gOk_CancelFlag = False
        End If
        Me.Close()
    End Sub

End Class
