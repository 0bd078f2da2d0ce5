' Lets the user keep a named list of latitude/longitude ranges in a Shift_JIS CSV file under the
' user path, and pick one as the current extraction range. On load, the four current bounds come
' in from the shared glblIdoSt, glblIdoEd, glblKeidoSt and glblKeidoEd values. The file is read
' into DataGridView1 through the clsDataGridView helper, and a row whose four bounds match those
' values is made current. Select, add, change and delete work only on the grid and the text boxes;
' the file is rewritten from the grid when the form is closed by Button4 or by a btnGo that passes
' validation. Only that btnGo path writes the four text boxes back to the shared values and sets
' gOk_CancelFlag to True.
Imports System
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic

''' <summary>
''' The table lives only in DataGridView1 between load and save; nothing reaches the disk until
''' Save_Table_Data runs.
''' </summary>
Public Class frm_IdoKeido
    Dim DGridView As New clsDataGridView   'データグリッドビュー用クラス
    ''' <summary>
    ''' Relative part that the Load handler appends to ComParam.Get_UserPath() to build
    ''' pSave_FilePath.
    ''' </summary>
    Dim pDEF_SAVE_FILE As String = "\DATA\PARAMETER_TABLE.CSV"  'デフォルトの保存ファイル
    ''' <summary>
    ''' Overwritten in the Load handler before the table is read, and every later read and write
    ''' uses this field.
    ''' </summary>
    Dim pSave_FilePath As String = "C:\"   'デフォルトのパス
    ''' <summary>
    ''' フォーム作成時のアクション
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As Message)
        '閉じるボタンを無効にする
        If m.Msg = &H112 AndAlso m.WParam.ToInt32 = &HF060 Then
        Else
            '通常処理
            MyBase.WndProc(m)
        End If
    End Sub
    ''' <summary>
    ''' Loadイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_IdoKeido_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------------
        'フォーム初期化
        '----------------------------------------------------------------------
        Me.Visible = True   'フォームを表示
        ' Show and DoEvents inside Load let the form paint before the file is read, and TopMost
        ' keeps it above other windows while it is open.
        Me.Show()
        Me.TopMost = True   'フォームを最前面に表示
        Application.DoEvents()
        Me.ShowInTaskbar = True
        Me.Text = gVersion_String & " [抽出範囲の登録参照]"
        Me.WindowState = FormWindowState.Normal
        Application.DoEvents()
        ' Starts as cancel; only a successful btnGo sets it True, so closing through Button4
        ' leaves it False.
        gOk_CancelFlag = False  '終了ボタンのフラグを落とす
        Me.Location = gLocationXY   '保存しておいたフォーム位置を取得する
        pSave_FilePath = ComParam.Get_UserPath() & pDEF_SAVE_FILE.Trim 'デフォルトの保存パス
        '----------------------------------------------------------------------
        'データグリッドビューの初期化
        '----------------------------------------------------------------------
        DGridView.Init_DataGridView(DataGridView1)
        '----------------------------------------------------------------------
        '対象初期化
        '----------------------------------------------------------------------
        txtIdoSt.Text = glblIdoSt.Trim      '非表示の緯度1項目目
        ' The text boxes receive the shared bounds first, because Load_Table_Data compares each
        ' CSV row against exactly these four strings.
        txtIdoEd.Text = glblIdoEd.Trim      '非表示の緯度2項目目
        txtKeidoSt.Text = glblKeidoSt.Trim  '非表示の経度1項目目
        txtKeidoEd.Text = glblKeidoEd.Trim  '非表示の経度2項目目
        Me.lblMsg1.Text = ""
        '----------------------------------------------------------------------
        'テーブルデータの読み込み
        '----------------------------------------------------------------------
        Call Load_Table_Data(Me.txtIdoSt.Text, Me.txtIdoEd.Text, Me.txtKeidoSt.Text, Me.txtKeidoEd.Text)
        Application.DoEvents()

        '----------------------------------------------------------------------
        '対象項目を表示する
        '----------------------------------------------------------------------
        Try
            ' Fills the display labels from the first selected row, which may be the row
            ' Load_Table_Data made current. With no rows or no selection the labels keep their
            ' designer text, and any error is ignored.
            Dim pnt As Point
            Dim ii As Integer
            Dim iList As Integer
            iList = -1
            ' Scans from the top and keeps only the first selected row; iList stays -1 when
            ' nothing is selected. Every button handler below repeats this same scan.
            For ii = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(ii).Selected = True Then
                    iList = ii
                    Exit For
                End If
            Next ii
            If iList >= 0 Then
                ' Columns 1 to 5 hold name, north latitude, south latitude, west longitude and
                ' east longitude, in the same order as the CSV fields. A cell whose Value is
                ' Nothing throws on ToString and lands in the catch.
                Me.lblTitleName.Text = DataGridView1(1, iList).Value.ToString.Trim
                Me.lblIdoSt.Text = DataGridView1(2, iList).Value.ToString.Trim
                Me.lblIdoEd.Text = DataGridView1(3, iList).Value.ToString.Trim
                Me.lblKeidoSt.Text = DataGridView1(4, iList).Value.ToString.Trim
                Me.lblKeidoEd.Text = DataGridView1(5, iList).Value.ToString.Trim
            End If
        Catch ex As Exception
        End Try

        ' txtTitleName may already hold the matched row's name, set by Load_Table_Data.
        Me.txtTitleName.Focus()
    End Sub
    ''' <summary>
    ''' データグリッドビューのセルがクリックされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, _
                                               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                               Handles DataGridView1.CellContentClick
        ' Uses the selected row rather than e.RowIndex, and shows it only in the lbl labels; the
        ' text boxes that the other handlers validate and save are left alone.
        Try
            Dim ii As Integer
            Dim iList As Integer
            iList = -1
            For ii = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(ii).Selected = True Then
                    iList = ii
                    Exit For
                End If
            Next ii
            If iList >= 0 Then
                Me.lblTitleName.Text = DataGridView1(1, iList).Value.ToString.Trim
                Me.lblIdoSt.Text = DataGridView1(2, iList).Value.ToString.Trim
                Me.lblIdoEd.Text = DataGridView1(3, iList).Value.ToString.Trim
                Me.lblKeidoSt.Text = DataGridView1(4, iList).Value.ToString.Trim
                Me.lblKeidoEd.Text = DataGridView1(5, iList).Value.ToString.Trim
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' 選択ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Copies the first selected row into the edit text boxes, so it can then be changed with
        ' Button2 or confirmed with btnGo.
        Me.lblMsg1.Text = ""
        Try
            Dim ii As Integer
            Dim iList As Integer
            iList = -1
            For ii = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(ii).Selected = True Then
                    iList = ii
                    Exit For
                End If
            Next ii
            If iList >= 0 Then
                Me.txtTitleName.Text = DataGridView1(1, iList).Value.ToString.Trim
                Me.txtIdoSt.Text = DataGridView1(2, iList).Value.ToString.Trim
                Me.txtIdoEd.Text = DataGridView1(3, iList).Value.ToString.Trim
                Me.txtKeidoSt.Text = DataGridView1(4, iList).Value.ToString.Trim
                Me.txtKeidoEd.Text = DataGridView1(5, iList).Value.ToString.Trim
            End If
        Catch ex As Exception
            MessageBox.Show("選択に失敗しました。", "選択確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 新規追加ボタンがクリックされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles Button1.Click
        Me.lblMsg1.Text = ""
        ' The default aChkIdx 0 makes the name mandatory for a new row. A negative result means
        ' the check has already shown its message and set focus. The new row is appended to the
        ' grid with no duplicate check and reaches the file on the next save.
        Try
            '----------------------------------------------------------------------
            '入力項目のチェック
            '----------------------------------------------------------------------
            If Check_Input_Text() < 0 Then
                Exit Sub
            End If
            '----------------------------------------------------------------------
            '新規追加
            '----------------------------------------------------------------------
            DGridView.Add_DataGridView1(Me.DataGridView1, Color.Orange, _
                Me.txtTitleName.Text.Trim, _
                Me.txtIdoSt.Text.Trim, Me.txtIdoEd.Text.Trim, Me.txtKeidoSt.Text.Trim, Me.txtKeidoEd.Text.Trim)
        Catch ex As Exception
            MessageBox.Show("新規追加に失敗しました。", "新規追加確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' 変更ボタンがクリックされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles Button2.Click
        Dim pTitleName As String
        Dim ii As Integer
        Dim iList As Integer
        Dim iResult As System.Windows.Forms.DialogResult
        Me.lblMsg1.Text = ""
        ' aChkIdx 1 drops the name requirement, because an empty name keeps the row's current name
        ' below.
        Try
            '----------------------------------------------------------------------
            '入力項目のチェック
            '----------------------------------------------------------------------
            If Check_Input_Text(1) < 0 Then
                Exit Sub
            End If
            '----------------------------------------------------------------------
            '現在、選択項目がいくつあるか？
            '----------------------------------------------------------------------
            iList = -1
            For ii = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(ii).Selected = True Then
                    iList = ii
                    Exit For
                End If
            Next ii
            '----------------------------------------------------------------------
            '選択項目が１つだけか？
            '----------------------------------------------------------------------
            If iList >= 0 Then   '現在、選択項目が１つだけ存在する
                ' Button2 (Cancel) is the default, so pressing Enter does not change anything.
                iResult = MessageBox.Show("「" & DataGridView1(1, iList).Value.ToString.Trim & "」を変更してもよろしいですか？", "変更確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iResult = DialogResult.OK Then
                    pTitleName = txtTitleName.Text.Trim
                    ' After Exit For, ii still equals iList, so this reads the name of the row
                    ' being changed. For example, a blank name with row 3 selected keeps row 3's
                    ' existing name.
                    If pTitleName.Trim = "" Then
                        pTitleName = DataGridView1(1, ii).Value.ToString.Trim
                    End If
                    ' Row iList is overwritten in place with the trimmed box values; the file is
                    ' untouched until the next save.
                    DGridView.Chg_DataGridView1(DataGridView1, iList, Color.Orange, _
                                                pTitleName, _
                                                Me.txtIdoSt.Text.Trim, Me.txtIdoEd.Text.Trim, Me.txtKeidoSt.Text.Trim, Me.txtKeidoEd.Text.Trim)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("変更に失敗しました。", "変更確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' 削除ボタンがクリックされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles Button3.Click

        Dim ii As Integer
        Dim iList As Integer
        Dim iResult As System.Windows.Forms.DialogResult
        Me.lblMsg1.Text = ""
        Try
            '----------------------------------------------------------------------
            '現在、選択項目がいくつあるか？
            '----------------------------------------------------------------------
            iList = -1
            For ii = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(ii).Selected = True Then
                    iList = ii
                    Exit For
                End If
            Next ii
            '----------------------------------------------------------------------
            '選択項目が１つだけか？
            '----------------------------------------------------------------------
            If iList >= 0 Then   '現在、選択項目が１つだけ存在する
                ' As with change, the default button is Cancel.
                iResult = MessageBox.Show("「" & DataGridView1(1, iList).Value.ToString.Trim & "」を削除してもよろしいですか？", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iResult = DialogResult.OK Then
                    ' Removal is from the grid only; closing through Button4, or a btnGo that
                    ' passes validation, rewrites the CSV without this row.
                    DataGridView1.Rows.RemoveAt(iList)
                    DataGridView1.Refresh()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("削除に失敗しました。", "削除確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="aChkIdx"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Check_Input_Text(Optional ByVal aChkIdx As Integer = 0) As Integer
        ' Returns 0 when valid, -1 for a missing name, and -2 to -5 for an empty north, south,
        ' west or east box. It returns -9 when either latitude fails CDbl, -10 or -11 for the west
        ' or east longitude, and -6 or -7 for reversed bounds.
        Dim pRtn As Integer = 0 '終了結果
        Dim pValue As Double
        Me.lblMsg1.Text = ""
        Try
            ' With aChkIdx 1 (change and OK) the name may be empty; any other value, including the
            ' default 0 used by add, requires it.
            If aChkIdx = 1 Then
            Else    '追加する時は範囲名称は必須
                If Me.txtTitleName.Text.Trim = "" Then
                    MessageBox.Show("「範囲名称」を入力してください。", "新規追加確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtTitleName.Focus()
                    pRtn = -1
                    Return pRtn
                End If
            End If
            If Me.txtIdoSt.Text.Trim = "" Then
                MessageBox.Show("「北端(緯度)」を入力してください。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtIdoSt.Focus()
                pRtn = -2
                Return pRtn
            End If
            If Me.txtIdoEd.Text.Trim = "" Then
                MessageBox.Show("「南端(緯度)」を入力してください。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtIdoEd.Focus()
                pRtn = -3
                Return pRtn
            End If
            If Me.txtKeidoSt.Text.Trim = "" Then
                MessageBox.Show("「西端(経度)」を入力してください。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtKeidoSt.Focus()
                pRtn = -4
                Return pRtn
            End If
            If Me.txtKeidoEd.Text.Trim = "" Then
                MessageBox.Show("「東端(経度)」を入力してください。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtKeidoEd.Focus()
                pRtn = -5
                Return pRtn
            End If
            '数値チェック　緯度1項目目
            Try
                ' Each bound must convert with CDbl. The first one that fails gets focus with its
                ' text selected, and the fields after it are not checked.
                pValue = CDbl(Me.txtIdoSt.Text.Trim)
            Catch ex As Exception
                MessageBox.Show("入力項目に誤りがあります。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtIdoSt.Focus()
                txtIdoSt.SelectAll()
                pRtn = -9
                Return pRtn
            End Try
            '数値チェック　緯度2項目目
            Try
                pValue = CDbl(Me.txtIdoEd.Text.Trim)
            Catch ex As Exception
                MessageBox.Show("入力項目に誤りがあります。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtIdoEd.Focus()
                txtIdoEd.SelectAll()
                pRtn = -9
                Return pRtn
            End Try
            '数値チェック　経度1項目目
            Try
                pValue = CDbl(Me.txtKeidoSt.Text.Trim)
            Catch ex As Exception
                MessageBox.Show("入力項目に誤りがあります。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtKeidoSt.Focus()
                txtKeidoSt.SelectAll()
                pRtn = -10
                Return pRtn
            End Try
            '数値チェック　経度2項目目
            Try
                pValue = CDbl(Me.txtKeidoEd.Text.Trim)
            Catch ex As Exception
                MessageBox.Show("入力項目に誤りがあります。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtKeidoEd.Focus()
                txtKeidoEd.SelectAll()
                pRtn = -11
                Return pRtn
            End Try
        Catch ex As Exception
            ' Any other error sets -9999 but does not return, so the order checks below still run
            ' and may replace it with -6 or -7.
            MessageBox.Show("入力項目に誤りがあります。", "入力項目確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtTitleName.Focus()
            pRtn = -9999
        End Try
        Try
            Me.lblMsg1.Text = ""
            ' North must not be below south: north 35.0 with south 36.5 gives -6, while equal
            ' values pass. Messages from these two order checks go to lblMsg1, not to a message
            ' box.
            If Me.txtIdoSt.Text.Trim <> "*" And Me.txtIdoEd.Text.Trim <> "*" Then
                If CDbl(Me.txtIdoSt.Text.Trim) < CDbl(Me.txtIdoEd.Text.Trim) Then
                    Me.lblMsg1.Text = "緯度の設定が正しくありません。"
                    txtIdoSt.Focus()
                    pRtn = -6
                    Return pRtn
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            Me.lblMsg1.Text = ""
            If Me.txtKeidoSt.Text.Trim <> "*" And Me.txtKeidoEd.Text.Trim <> "*" Then
                ' West must not exceed east: west 140.0 with east 139.0 gives -7. A conversion
                ' error in this block is swallowed and leaves pRtn as it was.
                If CDbl(Me.txtKeidoSt.Text.Trim) > CDbl(Me.txtKeidoEd.Text.Trim) Then
                    Me.lblMsg1.Text = "経度の設定が正しくありません。"
                    txtKeidoSt.Focus()
                    pRtn = -7
                    Return pRtn
                End If
            End If
        Catch ex As Exception
        End Try

        Return pRtn
    End Function

    ''' <summary>
    ''' 閉じるが押された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button4_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles Button4.Click
        '----------------------------------------------------------------------
        'テーブルデータの保存
        '----------------------------------------------------------------------
        Call Save_Table_Data()

        ' Button4 saves the grid but leaves the shared bounds alone and reports cancel through the
        ' False flag.
        gOk_CancelFlag = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' テーブルデータの読み込み
    ''' </summary>
    ''' <param name="aDAT2"></param>
    ''' <param name="aDAT3"></param>
    ''' <param name="aDAT4"></param>
    ''' <param name="aDAT5"></param>
    ''' <remarks></remarks>
    Private Sub Load_Table_Data(ByVal aDat2 As String, ByVal aDat3 As String, ByVal aDat4 As String, ByVal aDat5 As String)
        ' The four arguments are the current bounds. A CSV row matching all four after trimming
        ' becomes current and lends its name to txtTitleName.
        Dim ii As Integer
        Dim pRet_Array() As String
        Dim pAll_Dat() As String
        Dim pDat1 As String
        Dim pDat2 As String
        Dim pDat3 As String
        Dim pDat4 As String
        Dim pDat5 As String
        Dim pFindIdx As Integer = -1
        Try
            '-------------------------------------------
            '保存するファイルを読み込む
            '-------------------------------------------
            ' Code page 932 (Shift_JIS) is used for both read and write. A missing or unreadable
            ' file throws here, the empty catch swallows it, and the grid starts without rows.
            pRet_Array = System.IO.File.ReadAllLines(pSave_FilePath, System.Text.Encoding.GetEncoding(932)) '読み込み

            pFindIdx = -1
            For ii = 0 To pRet_Array.Length - 1
                ' Each line needs at least five comma-separated fields, and fields beyond the
                ' fifth are ignored. A shorter line throws, the outer catch swallows it, and
                ' loading stops with the rows already added kept.
                pAll_Dat = pRet_Array(ii).Split(","c)
                pDat1 = pAll_Dat(0).Trim
                pDat2 = pAll_Dat(1).Trim
                pDat3 = pAll_Dat(2).Trim
                pDat4 = pAll_Dat(3).Trim
                pDat5 = pAll_Dat(4).Trim
                ' The scan does not stop on a match, so when several rows match, the last one
                ' wins. Every line is added to the grid, whether it matched or not.
                If pDat2.Trim = aDat2.Trim And pDat3.Trim = aDat3.Trim _
                    And pDat4.Trim = aDat4.Trim And pDat5.Trim = aDat5.Trim Then
                    pFindIdx = ii '一致するインデックス番号を得る
                    txtTitleName.Text = pDat1.Trim
                End If
                DGridView.Add_DataGridView1(DataGridView1, Color.Orange, pDat1, pDat2, pDat3, pDat4, pDat5)
            Next ii
            '----------------------------------------------------------------------
            'カレントセルポインターの設定
            '----------------------------------------------------------------------
            DataGridView1.CurrentCell = DataGridView1(1, 0)  'カレントセルポインターの設定
            ' Row 0 was made current just above as a fallback, and a matching row overrides it.
            ' When the file has no lines, that fallback throws and the rest of this block is
            ' skipped silently.
            If pFindIdx >= 0 Then
                DataGridView1.CurrentCell = DataGridView1(1, pFindIdx)  'カレントセルポインターの設定
            End If
            DataGridView1.Refresh()
            '----------------------------------------------------------------------
            '終了
            '----------------------------------------------------------------------
            pRet_Array = Nothing
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' テーブルデータの保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Save_Table_Data()
        ' Rewrites the whole CSV from the grid rows in display order. A failure anywhere in this
        ' method shows a single error box.
        Dim pStreamWtr As System.IO.StreamWriter
        Dim pDat1 As String
        Dim pDat2 As String
        Dim pDat3 As String
        Dim pDat4 As String
        Dim pDat5 As String
        Dim pSaveDir As String
        Dim ii As Integer
        Dim pSaveDat As String
        Try
            '-------------------------------------------
            '保存するフォルダーパスを取得する
            '-------------------------------------------
            pSaveDir = ComParam.Get_Directory_Name(pSave_FilePath)
            '保存先のフォルダーがなかったら作成する
            If System.IO.Directory.Exists(pSaveDir) = False Then
                ' CreateDirectory also creates missing parent folders, so a first save under a
                ' fresh user path can succeed.
                System.IO.Directory.CreateDirectory(pSaveDir)
                Application.DoEvents()
            End If
            '-------------------------------------------
            'ストリームライターを作成する
            '-------------------------------------------
            pStreamWtr = New System.IO.StreamWriter(pSave_FilePath, _
                                                    False, _
                                                    System.Text.Encoding.GetEncoding(932))

            ' The writer was opened with append False, so the old content is replaced. It uses the
            ' same code page 932 as the reader.
            For ii = 0 To DataGridView1.Rows.Count - 1
                pDat1 = DataGridView1(1, ii).Value.ToString.Trim
                ' Commas are removed so that each row splits back into exactly five fields on
                ' reload: the name "A,B" is saved as "A.B", and a bound "1,234" as "1234".
                pDat1 = pDat1.Replace(",", ".")
                pDat2 = DataGridView1(2, ii).Value.ToString.Trim
                pDat2 = pDat2.Replace(",", "")
                pDat3 = DataGridView1(3, ii).Value.ToString.Trim
                pDat3 = pDat3.Replace(",", "")
                pDat4 = DataGridView1(4, ii).Value.ToString.Trim
                pDat4 = pDat4.Replace(",", "")
                pDat5 = DataGridView1(5, ii).Value.ToString.Trim
                pDat5 = pDat5.Replace(",", "")

                pSaveDat = pDat1 & "," & pDat2 & "," & pDat3 & "," & pDat4 & "," & pDat5

                pStreamWtr.WriteLine(pSaveDat)
            Next ii
            '-------------------------------------------
            '書き込みの終了
            '-------------------------------------------
            pStreamWtr.Close()
            pStreamWtr = Nothing
        Catch ex As Exception

            MessageBox.Show("一覧表保存に失敗しました。", "一覧表保存確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' OKボタンが押された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGo_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btnGo.Click
        ' The OK path checks the input with the name optional, then saves the table, then
        ' publishes the four bounds.
        Me.lblMsg1.Text = ""
        Try
            '----------------------------------------------------------------------
            '入力項目のチェック
            '----------------------------------------------------------------------
            If Check_Input_Text(1) < 0 Then
                ' On a failed check the handler returns before Me.Close, so the form stays open
                ' for correction.
                Exit Sub
            End If
            '----------------------------------------------------------------------
            'テーブルデータの保存
            '----------------------------------------------------------------------
            Call Save_Table_Data()

            '----------------------------------------------------------------------
            '非表示の位置と高さを設定
            '----------------------------------------------------------------------
            glblIdoSt = txtIdoSt.Text.Trim      '非表示の緯度1項目目
            glblIdoEd = txtIdoEd.Text.Trim      '非表示の緯度2項目目
            glblKeidoSt = txtKeidoSt.Text.Trim  '非表示の経度1項目目
            glblKeidoEd = txtKeidoEd.Text.Trim  '非表示の経度2項目目

            Application.DoEvents()

            ' The flag turns True only after the save and the four shared assignments have run. An
            ' exception skips it, and the form still closes below with the flag False.
            gOk_CancelFlag = True
        Catch ex As Exception
            MessageBox.Show("閉じるに失敗しました。", "閉じる確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies pIdoSt into the north latitude box as text, and an error leaves the box unchanged.
    ''' Buttons 8, 6 and 7 do the same for the south, west and east boxes.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            txtIdoSt.Text = pIdoSt.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            txtIdoEd.Text = pIdoEd.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            txtKeidoSt.Text = pKeidoSt.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The copied value is not validated here; Check_Input_Text runs only when a row is added or
    ''' changed, or the range is confirmed with btnGo.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            txtKeidoEd.Text = pKeidoEd.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub
End Class
