' Lets the user pick a RAP file, convert one chosen time slot of it into a temporary CSV, and show
' values that RapFileControl exposes after reading that CSV back: the date, the longitude and
' latitude grid, and the first rain value. Button1_Click stores the full path and fills
' txtTimeIdxNo with the file's time table. btnRead_Click passes the selected index to
' Read_RAP_DataFile, reloads the CSV with FileRead_RAP_Data, calls Auto_CSVFile_ReName, deletes
' the temp path and then calls Screen_RAP_Info. All handlers share one RapFileControl instance, so
' Screen_RAP_Info reads the g members that were left by the two read calls just before it.
' Browsing must come before reading, because only Button1_Click sets pInFile.
Imports RapFileLib.modComParameter
Imports System.IO

''' <summary>
''' pInFile keeps the full path taken from the dialog, while txtInfile shows only the file name, so
''' the text box alone is not enough to find the file again.
''' </summary>
Public Class frm_RapInfo

    '/ //////////////////////////////////////////////////
    '/
    '/  グローバル定数＆変数、クラス宣言
    '/
    '/ //////////////////////////////////////////////////
    '/　RAPファイル処理クラス（RAPファイル記載内容として読み取って）
    Dim clsRapFile As New RapFileControl()

    '/　戻り値
    Dim pRtn As Integer

    '/　入力ファイル名（フルパス）
    Dim pInFile As String = ""

    '/　出力ファイル名（フルパス）
    Dim pOutFile As String = ""

    '/　指定時間インデックス
    Dim pHourIndex As Integer = 0
    ''' <summary>
    ''' Filled from Get_TimeIndex_MaxCount when a file is browsed; Screen_RAP_Info later uses it as
    ''' the loop bound over gRAP_TimeTable, not the count read from the CSV.
    ''' </summary>
    Dim pHourIndex_MaxCnt As Integer = 0

    '/　一時出力ファイル(CSV形式）名
    Dim pFileName_CSV As String = "RAP_Temp.CSV"

    '/////////////////////////////////////////////////
    '/////////////////////////////////////////////////
    '/////////////////////////////////////////////////

#Region "ウィンドウメッセージ処理 -------------------------------------------- WndProc"
    '/ ----------------------------------------------------------------------------
    '/ <summary>
    '/   ウィンドウメッセージ処理 WndProc
    '/     システムメニューの「閉じる」を無効にする
    '/ <-- m                 : ウィンドウメッセージ
    '/ </summary>
    '/ ----------------------------------------------------------------------------
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Message 274 is WM_SYSCOMMAND and 61536 is SC_CLOSE, which the title-bar close button,
        ' the system menu and Alt+F4 send; dropping it without calling the base keeps the form
        ' open, so Button2 remains the way out because Me.Close sends WM_CLOSE directly and is not
        ' filtered here.
        If m.Msg = 274 AndAlso m.WParam.ToInt32() = 61536 Then
        Else
            ' Every other message, including other system commands such as minimize or move, gets
            ' default handling.
            MyBase.WndProc(m)
        End If
    End Sub
    '/ End of Sub "WndProc"
#End Region

#Region "フォームのロード状態を管理する処理 --------------------------------- frm_RapInfo_Load"
    '/ ----------------------------------------------------------------------------
    '/ <summary>
    '/   フォームのロード状態を管理する処理frm_RapInfo_Load
    '/     フォームが読み込まれた時に実行される処理
    '/     フォームが読み込まれた時、フォーム上に存在するコントロールを処理する処理
    '/
    '/ <-- sender            : 操作対象オブジェクト
    '/ <-- e                 : イベントデータを含んでいるオブジェクト
    '/ </summary>
    '/ ----------------------------------------------------------------------------
    Private Sub frm_RapInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '/--------------------------------------------------------
        '/   初期設定
        '/--------------------------------------------------------
        Me.Visible = True   '/ フォームの表示
        ' Showing the form and switching TopMost on and then off, with DoEvents in between, brings
        ' the window to the front once without leaving it pinned above other windows.
        Me.Show()           '/ フォームの再表示
        TopMost = True      '/ フォームの最前面表示設定
        Application.DoEvents()
        Me.ShowInTaskbar = True '/ Windowsタスクバーに表示するかどうか
        ' The caption starts with gVersion_String, reached through the modComParameter import.
        Me.Text = gVersion_String & Space(1) & "[RAPデータ情報]"
        Me.WindowState = FormWindowState.Normal
        TopMost = False      '/ フォームの最前面表示設定
        Application.DoEvents()

        '/--------------------------------------------------------
        '/   初期設定
        '/--------------------------------------------------------
        Me.cmbTimeIdx.Items.Clear()
        Me.lblMsg01.Text = "ファイルを指定してください。"
        ' Focus starts on the file button since nothing can be read until a file has been chosen
        ' there.
        Me.Button1.Focus()

    End Sub
    '/ End of Sub "frm_RapInfo_Load"
#End Region

#Region "「読み込み」押下処理 ----------------------------------------------- btnRead_Click"
    '/ ----------------------------------------------------------------------------
    '/ <summary>
    '/   「読み込み」押下処理 btnRead_Click
    '/ <-- sender            : 操作対象オブジェクト
    '/ <-- e                 : イベントデータを含んでいるオブジェクト
    '/ </summary>
    '/ ----------------------------------------------------------------------------
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        '/--------------------------------------------------------
        '/   前提条件が満たなければ処理中止
        '/--------------------------------------------------------
        If (txtInfile.Text.Trim() = "") Then
            ' The check is made on the text box, while the path actually read is pInFile, set by
            ' Button1_Click.
            MessageBox.Show("ファイルが指定されておりません。", "読み込み処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '/--------------------------------------------------------
        '/   入出力ファイルパスの設定
        '/--------------------------------------------------------
        pFileName_CSV = txtInfile.Text.Trim

        ' Every exception from here on lands in the Catch; the cursor, label and buttons are reset
        ' by the lines after End Try, so a failed read does not leave the form locked.
        Try

            '/--------------------------------------------------------
            '/   操作不可
            '/--------------------------------------------------------
            Button1.Enabled = False
            ' The buttons are disabled before the DoEvents calls below, so clicks handled during
            ' them cannot start a second read or close the form in the middle of one.
            btnRead.Enabled = False
            Button2.Enabled = False

            Me.lblMsg01.Text = "読み込み中．．．"
            '/--- カーソルを砂時計に変更
            Me.Cursor = Cursors.WaitCursor
            ' Lets the label text and the wait cursor repaint before the conversion blocks the UI
            ' thread.
            Application.DoEvents()

            '/--------------------------------------------------------
            '/    RAPファイル読込処理
            '/   [INPUT]
            '/    pInFile          : RAPファイル名
            '/   [OUTPUT]
            '/    pOutFile         : 一時ファイル名
            '/    modComParameter  : 入力データパラメータ設定
            '/--------------------------------------------------------
            '/   出力ファイル設定
            pOutFile = clsRapFile.Get_UserPath() & "\" & "RAP_Temp.CSV"

            '/--- 時間インデックス値設定
            pHourIndex = txtTimeIdxNo.SelectedIndex
            '/--- 画面更新
            Application.DoEvents()
            '/--- RAPファイル変換処理
            pRtn = clsRapFile.Read_RAP_DataFile(pInFile, pOutFile, pHourIndex, 0)

            '/--- エラーリターン
            If (pRtn < 0) Then
                '/--- カーソルを元に戻す
                Me.Cursor = Cursors.Default
                '/--- 操作可
                Button1.Enabled = True
                ' Exit Sub skips the shared reset after End Try, so this branch restores the
                ' cursor and buttons itself.
                btnRead.Enabled = True
                Button2.Enabled = True
                ' Only a negative return counts as failure; zero and positive values go on to the
                ' next step.
                MessageBox.Show("正しく読み込むことが出来ませんでした。", "読み込み処理", MessageBoxButtons.OK, MessageBoxIcon.Information)
                '/--- イベント終了
                Exit Sub
            End If

            '/--------------------------------------------------------
            '/    RAPファイル情報設定処理
            '/--------------------------------------------------------
            '/--- RAPファイル情報を設定
            pRtn = clsRapFile.FileRead_RAP_Data(pOutFile, 0)
            ' A CSV that cannot be read goes to the Catch below, which reports the failure.
            If (pRtn < 0) Then Throw New InvalidDataException(pOutFile)

            ' pOutFile is always RAP_Temp.CSV under Get_UserPath, so every read reuses one path;
            ' the delete below removes it, and File.Delete does not throw when the file is already
            ' gone.
            pRtn = clsRapFile.Auto_CSVFile_ReName(pOutFile)

            '/--- File Delete
            System.IO.File.Delete(pOutFile)
            '/--- 画面更新
            Application.DoEvents()

            '/--------------------------------------------------------
            '/   画面表示処理
            '/--------------------------------------------------------
            Screen_RAP_Info()
            ' pHourIndex is txtTimeIdxNo's selection taken before the read (-1 if nothing was
            ' selected); setting it back here undoes the index text that
            ' cmbTimeIdx_SelectedIndexChanged wrote into txtTimeIdxNo when Screen_RAP_Info changed
            ' cmbTimeIdx's selection.
            Me.txtTimeIdxNo.SelectedIndex = pHourIndex

        Catch ex As Exception
            ' Reached by exceptions from the library calls, by the delete, by the
            ' InvalidDataException raised above for an unreadable CSV, and by empty arrays in
            ' Screen_RAP_Info.
            MessageBox.Show("正しく読み込むことが出来ませんでした。", "読み込み処理", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' This shared reset runs after both a successful read and a caught exception.
        Me.Cursor = Cursors.Default
        Me.lblMsg01.Text = ""

        '/--------------------------------------------------------
        '/   操作可
        '/--------------------------------------------------------
        Button1.Enabled = True
        btnRead.Enabled = True
        Button2.Enabled = True

        '/--------------------------------------------------------
        '/   画面表示処理
        '/--------------------------------------------------------
        Button1.Focus()

    End Sub
    '/ End of Sub "btnRead_Click"

#End Region

#Region "ファイル指定 押下処理 ---------------------------------------------------------- Button1_Click"
    '/ ----------------------------------------------------------------------------------------------------------
    '/ <summary>
    '/   ファイル指定 押下処理
    '/ <-- sender                    : 操作対象オブジェクト
    '/ <-- e                         : イベントデータを含んでいるオブジェクト
    '/ </summary>
    '/ ----------------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '/-------------------------------------------------------
        '/   インスタンス
        '/-------------------------------------------------------
        Dim typOFD As New OpenFileDialog

        Dim cnt As Integer
        Dim i As Integer
        Try

            '/-------------------------------------------------------
            '/   ダイアログボックスの設定定義
            '/-------------------------------------------------------
            typOFD.FileName = ""
            ' With no earlier selection the dialog opens at C:\; after a file has been chosen, it
            ' opens in that file's folder.
            If (pInFile.Trim() = "") Then
                '/-------------------------------------------------------
                '/   ダイアログ初期表示ディレクトリ定義
                '/-------------------------------------------------------
                typOFD.InitialDirectory = "C:\"
                '/-------------------------------------------------------
            Else
                '/-------------------------------------------------------
                typOFD.InitialDirectory = System.IO.Path.GetDirectoryName(pInFile.Trim())
                '/-------------------------------------------------------
            End If
            '/-------------------------------------------------------
            '/   表示するファイル中での初期選択フィルターの設定
            '/-------------------------------------------------------
            typOFD.Filter = "RAPファイル(*.RAP;*.rap)|*.rap;*.rap|すべてのファイル(*.*)|*.*"
            '/-------------------------------------------------------
            '/   表示ファイルのフィルターインデックス
            '/-------------------------------------------------------
            typOFD.FilterIndex = 1
            '/-------------------------------------------------------
            '/   ダイアログボックスのタイトルの指定
            '/-------------------------------------------------------
            typOFD.Title = "開くファイルを選択してください"
            '/-------------------------------------------------------
            '/   ダイアログボックスを閉じる前に、カレントディレクトリを元に戻すか？
            '/-------------------------------------------------------
            typOFD.RestoreDirectory = True
            '/-------------------------------------------------------
            '/  存在しないファイル名が指定された場合に警告メッセージを表示するか？
            '/-------------------------------------------------------
            typOFD.CheckFileExists = True
            '/-------------------------------------------------------
            '/   存在しないパスが指定された場合に警告メッセージを表示するか？
            '/-------------------------------------------------------
            typOFD.CheckPathExists = True

            '/-------------------------------------------------------
            '/   ダイアログボックスを表示する
            '/-------------------------------------------------------
            If (typOFD.ShowDialog() = DialogResult.OK) Then
                '/-------------------------------------------------------
                '/   pInFile変数にファイル名を格納する
                '/-------------------------------------------------------
                pInFile = typOFD.FileName
                ' The text box gets only the file name, while pInFile keeps the full path used by
                ' every later library call.
                Me.txtInfile.Text = System.IO.Path.GetFileName(pInFile.Trim())

                '/-------------------------------------------------------
                '/   入力された最大時間インデックス値を取得する
                '/-------------------------------------------------------
                Me.pHourIndex_MaxCnt = clsRapFile.Get_TimeIndex_MaxCount(pInFile)
                '/-------------------------------------------------------
                '/   時刻表情報を設定する
                '/-------------------------------------------------------
                Dim pTimeData(0) As String
                ' pTimeData starts with one element; the loop below adds every element the array
                ' holds after Make_Time_Data returns, taking its bound from the array length
                ' rather than from the returned count.
                cnt = clsRapFile.Make_Time_Data(pInFile, pTimeData)

                ' Shows pHourIndex_MaxCnt as fetched, for example "/ 24" for a count of 24, while
                ' Screen_RAP_Info later rewrites this label as gHourIndex_MaxCnt minus one, the
                ' last zero-based index.
                Me.lblMaxCnt.Text = "/ " & pHourIndex_MaxCnt.ToString
                ' Cleared first so that a second browse replaces the time list instead of
                ' appending to it.
                Me.txtTimeIdxNo.Items.Clear()

                For i = 0 To pTimeData.Length - 1
                    Me.txtTimeIdxNo.Items.Add(pTimeData(i))
                Next
                ' Throws if no items were added; the Catch then reports the failure instead of the
                ' messages and focus below.
                Me.txtTimeIdxNo.SelectedIndex = 0

                Me.lblMsg01.Text = "[読み込み]ボタンを押してください。"
                Me.txtTimeIdxNo.Focus()

            End If

        Catch ex As Exception
            ' Errors from the dialog or any of the three library calls end here; pInFile and
            ' txtInfile may already hold the new file at that point.
            MessageBox.Show("正しく読み込むことが出来ませんでした。", "読み込み処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '/ End of Sub "Button1_Click"

#End Region

#Region "画面表示処理 ------------------------------------------------------------------------- Screen_RAP_Info"
    '/ ----------------------------------------------------------------------------------------------------------
    '/ <summary>
    '/ 画面表示処理Screen_RAP_Info
    '/ </summary>
    '/ ----------------------------------------------------------------------------------------------------------
    Private Sub Screen_RAP_Info()

        '/ 時刻インデックス情報へ設定
        Me.lblMaxCnt.Text = "/ " & (clsRapFile.gHourIndex_MaxCnt - 1).ToString
        ' Cleared before refilling so that repeated reads do not add duplicate entries.
        Me.cmbTimeIdx.Items.Clear()

        ' A gRAP_DateTime that CDate cannot parse throws before any item is added; the Catch
        ' reports it and the fields after End Try are still filled.
        Try
            '/-------------------------------------------------------
            '/   （１）インデックスNo.の設定
            Dim i As Integer
            ' pIndex stays 0 when no table entry matches, so the first time is then selected.
            Dim pIndex As Integer = 0
            '/--- 入力日付から時間部分を分離
            Dim pWork As String = String.Format("{0:HH:mm}", CDate(clsRapFile.gRAP_DateTime.Trim())).Trim

            ' The bound is the count fetched when the file was browsed, not gHourIndex_MaxCnt; if
            ' the table is shorter, the exception stops the fill, the selection below is skipped
            ' and the failure is reported.
            For i = 0 To pHourIndex_MaxCnt - 1
                Me.cmbTimeIdx.Items.Add(clsRapFile.gRAP_TimeTable(i))
                ' pWork is the measured time as HH:mm, so a time part of 9:05 gives "09:05" and
                ' matches a trimmed entry "09:05"; the loop does not stop at a match, so the last
                ' matching entry wins.
                If (pWork = clsRapFile.gRAP_TimeTable(i).Trim) Then
                    pIndex = i
                End If

            Next

            ' Setting the index raises cmbTimeIdx_SelectedIndexChanged, which writes the index
            ' into txtTimeIdxNo.Text; btnRead_Click restores txtTimeIdxNo afterwards.
            Me.cmbTimeIdx.SelectedIndex = pIndex

        Catch ex As Exception
            MessageBox.Show("正しく読み込むことが出来ませんでした。", "読み込み処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        '/-------------------------------------------------------
        '/   （１）計測情報の設定
        Me.txtRAPdate.Text = clsRapFile.gRAP_DateTime

        '/-- RAP-CSVファイル
        Me.txtCSVFile.Text = System.IO.Path.GetFileName(pOutFile)

        '/
        '/-------------------------------------------------------
        '/   （２）データ情報１の設定
        '/-------------------------------------------------------
        '/ 初期経度
        Me.txtInfo11.Text = clsRapFile.gKeido_STart.ToString
        '/ 格子間隔
        Me.txtInfo12.Text = clsRapFile.gKeido_Dt.ToString
        '/ 格子数
        Me.txtInfo13.Text = clsRapFile.gKeido_Cnt.ToString

        '/-------------------------------------------------------
        '/   （３）データ情報２の設定
        '/-------------------------------------------------------
        '/ 初期緯度
        Me.txtInfo21.Text = clsRapFile.gIdo_STart.ToString
        '/ 格子間隔
        Me.txtInfo22.Text = clsRapFile.gIdo_Dt.ToString
        '/ 格子数
        Me.txtInfo23.Text = clsRapFile.gIdo_Cnt.ToString

        '/-------------------------------------------------------
        '/   （４）格子情報の設定
        '/-------------------------------------------------------
        Dim pKeidoCnt As Integer
        Dim pKeido As Double
        Dim pIdoCnt As Integer
        Dim pIdo As Double
        Dim pRain As Double

        '/--- 経度
        pKeidoCnt = clsRapFile.gKeido_Cnt
        ' Index 0 is the first grid point; this part is outside the Try above, so empty arrays
        ' throw back to the Catch in btnRead_Click.
        pKeido = clsRapFile.gKeido_XYData(0)
        txtInfo31.Text = pKeido.ToString

        '/--- 緯度
        pIdoCnt = clsRapFile.gIdo_Cnt
        ' As with the longitude, only the first latitude grid point is shown.
        pIdo = clsRapFile.gIdo_XYData(0)
        Me.txtInfo32.Text = pIdo.ToString

        '/--- 雨量部分
        pRain = clsRapFile.gRain_Data(0, 0)
        ' gRain_Data is two-dimensional and only the element at the first index of both dimensions
        ' is displayed.
        Me.txtInfo33.Text = pRain.ToString()

    End Sub
    '/ End of Sub "Screen_RAP_Info"
#End Region

#Region "終了 押下処理 ------------------------------------------------------------------------ Button2_Click"
    '/ ----------------------------------------------------------------------------------------------------------
    '/ <summary>
    '/   「終了」押下処理
    '/ <-- sender                    : 操作対象オブジェクト
    '/ <-- e                         : イベントデータを含んでいるオブジェクト
    '/ </summary>
    '/ ----------------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '/-------------------------------------------------------
        '/   処理終了
        '/-------------------------------------------------------
        Me.Close()
    End Sub
    '/ End of Sub "Button2_Click"
#End Region

#Region "時刻表インデックスNo.変更処理 ----------------------------------------------------- cmbTimeIdx_SelectedIndexChanged"
    '/ ----------------------------------------------------------------------------------------------------------
    '/ <summary>
    '/   「時刻表インデックスNo.変更」処理 cmbTimeIdx_SelectedIndexChanged
    '/ <-- sender                    : 操作対象オブジェクト
    '/ <-- e                         : イベントデータを含んでいるオブジェクト
    '/ </summary>
    '/ ----------------------------------------------------------------------------------------------------------
    Private Sub cmbTimeIdx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTimeIdx.SelectedIndexChanged
        ' Mirrors the chosen position into txtTimeIdxNo as a number, for example picking the fifth
        ' entry writes "4"; txtTimeIdxNo also lists the time table, so this text can differ from
        ' its own selection until btnRead_Click sets that selection again.
        Me.txtTimeIdxNo.Text = Me.cmbTimeIdx.SelectedIndex.ToString

    End Sub

#End Region

End Class
