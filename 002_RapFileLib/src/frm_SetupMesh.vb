' Lets the user pick primary mesh cells on a map of Japan and passes the choice to finer-level
' dialogs and back to the caller through module-level arrays. On opening, the form reads the list
' of valid four-character primary codes. It then marks the cells implied by the finest of
' gLoad_MeshData3, 2 or 1 that is set, snapshots all three levels and draws the grid.
' pMeshCodeOnOff and pMeshFullCode run parallel to gDEF_Mesh1Code and hold the working selection;
' Init_Mesh redraws the map and rebuilds ListBox1 from them, and that list is what Button2,
' Button4 and Button7 write out. Map clicks, typed codes, a loaded CSV and list double clicks all
' edit those arrays and then call Init_Mesh. Button7 prunes the finer levels to the chosen primary
' cells and records the level in gDEF_MESH_TYPE before closing, while Button5 puts the snapshot
' back.
Imports RapFileLib.modComParameter

Public Class frm_SetupMesh
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies gKeido_Cnt_MESH and gIdo_Cnt_MESH, the grid extents along longitude and latitude
    ''' that Init_Mesh and PictureBox1_MouseDown divide into cells of pDEF_MESH_TYPEDD1 units.
    ''' </summary>
    Private clsRapFile As New RapFileControl
    '---------------------------------------------------------------
    'メッシュ設定変数
    '----------------------------------------------------------------
    Private pDEF_MESH_TYPEDD1 As Integer = 80                     'メッシュタイプ名称(1次メッシュ名称)
    ''' <summary>
    ''' Joined to ComParam.Get_UserPath in the Load handler; each line of that file is read as one
    ''' valid primary code into gDEF_Mesh1Code and is compared after Trim everywhere it is used.
    ''' </summary>
    Private pDEF_MESH_FILE As String = "\DATA\PARAMETER_MESH.CSV"
    ''' <summary>
    ''' Its initial value is replaced in the Load handler with the full path of the code list, and
    ''' only that read uses it.
    ''' </summary>
    Private pLoad_FilePath As String = "C:\"                      'メッシュ設定用データ読込パス情報(CSV)
    ''' <summary>
    ''' Made absolute under ComParam.Get_UserPath on load. After that, Button3 and Button4 use it to
    ''' remember the last CSV chosen, first turning it into a folder value ending in a backslash.
    ''' </summary>
    Private pMesh_CSV_File As String = "\SAMPLE\SAMPLE_MESH_1.CSV"    'CSVファイル
    ''' <summary>
    ''' Index k matches gDEF_Mesh1Code(k) and holds the text listed in ListBox1 for a selected cell.
    ''' Setup_Mesh1..3 store only the four-character prefix, while map clicks, typed codes and
    ''' ListBox1_Click store the whole trimmed text; an unselected slot is Nothing or empty.
    ''' </summary>
    Private pMeshFullCode() As String
    ''' <summary>
    ''' Selection state per primary code, aligned with gDEF_Mesh1Code: 0 means unselected, 1
    ''' selected, and 2 selected but pending. Init_Mesh fills a pending cell like a selected one and
    ''' then turns it into 1.
    ''' </summary>
    Private pMeshCodeOnOff() As Integer
    ''' <summary>
    ''' gLoad_MeshData1, 2 and 3 as they stood on opening, for Button5.
    ''' </summary>
    Private pSave_MeshData() As Object

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' Swallows WM_SYSCOMMAND carrying SC_CLOSE, so the title-bar close button does nothing and the
    ''' form closes only through the Me.Close calls in Button5_Click and Button7_Click. Every other
    ''' message, including other system commands, goes to the base WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'ウィンドウへのメッセージを変数mに変換
        'Windows イベントで」×」ボタン操作だけをコントロール
        'SC_CLOSEは×ボタン操作
        If m.Msg = &H112 AndAlso m.WParam.ToInt32() = &HF060 Then
            'Windowsへのメッセージを「無効」にする
        Else
            '上記以外なら通常通り親クラスのWndProcを使用する
            MyBase.WndProc(m)
        End If
    End Sub

    '--------------------------------------------------------------------------------------------------------------------
    'Purpose : メッシュ設定ファイルを読込み表示する。
    'Initialize Param 
    Private Sub frm_SetupMesh_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------------------------------------------------------------------------------------
        'アプリケーション・バージョンを取得
        '------------------------------------------------------------------------------------
        Me.Text = modComParameter.gVersion_String & " [メッシュ指定選択]"

        '------------------------------------------------------------------------------------
        'ウィンドウを最前面に表示します。
        '------------------------------------------------------------------------------------
        Me.WindowState = FormWindowState.Normal
        ' Turning TopMost on and then off, with DoEvents between, lifts the window above others
        ' once without leaving it pinned on top.
        Me.TopMost = True                                   'ウィンドウを常に最前面に表示するかを指定
        Application.DoEvents()
        Me.TopMost = False                                  'ウィンドウを常に最前面に表示するかを指定

        ' StretchImage scales the image to the control; PictureBox1_MouseDown turns the mouse
        ' position back into image pixels for its hit test.
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage

        'メッシュ設定ファイルを読込む
        Try
            '----------------------------------------------------
            '読込みファイル名称を設定する。
            '----------------------------------------------------
            pLoad_FilePath = modComParameter.ComParam.Get_UserPath & pDEF_MESH_FILE.Trim
            ' pMesh_CSV_File still holds its relative initial value here, so afterwards it names
            ' the sample file under the user path. Button3 and Button4 start their dialogs from
            ' its folder when that file exists.
            pMesh_CSV_File = modComParameter.ComParam.Get_UserPath & pMesh_CSV_File.Trim

            ' Code page 932 (Shift_JIS) is used for every file this form reads and writes, so the
            ' saved CSV reads back with the same encoding.
            modComParameter.gDEF_Mesh1Code = System.IO.File.ReadAllLines(pLoad_FilePath, System.Text.Encoding.GetEncoding(932))
            ' ReDim with the line count as upper bound gives one element more than gDEF_Mesh1Code,
            ' so every index used for the code list is valid in both arrays. A read failure goes
            ' to the empty Catch below, leaving gDEF_Mesh1Code and both arrays as they were.
            ReDim pMeshCodeOnOff(gDEF_Mesh1Code.Length)
            ReDim pMeshFullCode(gDEF_Mesh1Code.Length)
            ' Starts with no cell selected; the Setup_MeshN call below marks the cells implied by
            ' saved data.
            Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length)

        Catch ex As Exception

        End Try

        ' Initial hint only; the SelectedIndexChanged handler raised below replaces it.
        toolLblMsg1.Text = "メッシュ設定でメッシュ種類を選択してください。"
        '----------------------------------------------------
        'コンボボックスに表示用メッシュ種類を登録
        '----------------------------------------------------
        cmbMeshType.Items.Clear()
        ' Indexes 0, 1 and 2 stand for levels 1, 2 and 3; every handler turns SelectedIndex into a
        ' level with SelectedIndex + 1.
        cmbMeshType.Items.Add("１次メッシュ（80Km×80Km）")
        cmbMeshType.Items.Add("２次メッシュ（10Km×10Km）")
        cmbMeshType.Items.Add("３次メッシュ（１Km×１Km）")
        ' Clear leaves nothing selected, so this assignment raises
        ' cmbMeshType_SelectedIndexChanged, which already runs Setup_MeshN and Init_Mesh once
        ' before the saved data is examined below.
        cmbMeshType.SelectedIndex = 0
        '----------------------------------------------------
        '登録情報を取得
        '----------------------------------------------------
        If (gLoad_MeshData3 Is Nothing) = False Then
            ' The finest non-empty level decides which primary cells start selected: a cell is
            ' marked when the first four characters of any entry at that level equal its code.
            ' Coarser levels are not consulted once a finer one is set.
            Setup_Mesh3()
        ElseIf (gLoad_MeshData2 Is Nothing) = False Then
            Setup_Mesh2()
        ElseIf (gLoad_MeshData1 Is Nothing) = False Then
            Setup_Mesh1()
        Else
            ' With no saved data at any level, the form opens on level 1.
            gDEF_MESH_TYPE = 0
        End If
        '----------------------------------------------------
        '初期メッシュをセット
        '----------------------------------------------------
        Try
            ' gDEF_MESH_TYPE 1..3 maps to combo index 0..2, and a changed index raises
            ' cmbMeshType_SelectedIndexChanged again. A value outside that range throws, and the
            ' Catch falls back to level 1.
            If gDEF_MESH_TYPE = 0 Then
                cmbMeshType.SelectedIndex = 0
            Else
                cmbMeshType.SelectedIndex = gDEF_MESH_TYPE - 1
            End If
        Catch ex As Exception
            cmbMeshType.SelectedIndex = 0
        End Try
        '----------------------------------------------------
        '現在のメッシュ情報を保存用にコピーする
        '----------------------------------------------------
        Save_Mesh_Data()

        ' Processes pending window messages before the final redraw.
        Application.DoEvents()
        '------------------------------------------------------------------------------------
        'メッシュ表示
        '------------------------------------------------------------------------------------
        Init_Mesh()

    End Sub

    ''' <summary>
    ''' Builds &lt;ApplicationData&gt;\MISSION\&lt;gAppName_String&gt; and creates it if missing.
    ''' Init_Mesh loads img_mapjapan_MESH.jpg from here; the other paths come from
    ''' modComParameter.ComParam.Get_UserPath.
    ''' </summary>
    Private Function Get_UserPath() As String
        Dim SP As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\MISSION\" & modComParameter.gAppName_String
        If System.IO.Directory.Exists(SP) = False Then System.IO.Directory.CreateDirectory(SP)
        Return SP.Trim
    End Function

    ''' <summary>
    ''' Redraws the map from the plain image. Each grid cell whose code is in gDEF_Mesh1Code gets an
    ''' outline and a code label, and selected cells (state 1 or 2) also get a half-transparent red
    ''' fill. With aPutList = 1, ListBox1 is rebuilt from the selected cells in scan order and the
    ''' item equal to lblMeshNo is reselected; with 0 the list is left untouched. Pending state 2 is
    ''' committed to 1 as each cell is drawn, and the count labels are set at the end.
    ''' </summary>
    Private Sub Init_Mesh(Optional ByVal aPutList As Integer = 1)

        Dim  iMesh_Type  As Integer
        Dim  n           As Integer
        Dim  jj          As Integer
        Dim  IC          As Integer
        Dim  JC          As Integer

        ' Used only for the count labels at the end; the cell size does not depend on the level.
        iMesh_Type = cmbMeshType.SelectedIndex + 1

        ' Cell size in grid units along each axis. The combo handler sets pDEF_MESH_TYPEDD1 to 80
        ' for every level, so each cell spans 80 units both ways.
        n    = pDEF_MESH_TYPEDD1
        jj   = pDEF_MESH_TYPEDD1

        Try
            ' The map is reloaded from the file on every call, so earlier fills and outlines are
            ' discarded and each redraw starts from the plain image. If the file is missing or
            ' unreadable, the method returns without drawing or updating the counts.
            ' Read through File, which takes the backslash path on every platform.
            PictureBox1.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Get_UserPath() & "\img_mapjapan_MESH.jpg")))
            '------------------------------------------------------------------------------------
            If (aPutList = 1) Then
                ' With aPutList = 0 the list keeps its items, which ListBox1_Click relies on while
                ' an item is being clicked.
                ListBox1.Items.Clear()
            End If
            Application.DoEvents()

        Catch ex As Exception
            Exit Sub
        End Try

        Try
            'TOP Y
            Dim OneAreaIMax As Integer = CInt(Int(clsRapFile.gKeido_Cnt_MESH / n))
            ' Ceiling division for the number of columns. For example, 2570 / 80 = 32.125, which
            ' Int makes 32, and the remainder of 10 adds a partial column, giving 33.
            If clsRapFile.gKeido_Cnt_MESH Mod n > 0 Then OneAreaIMax += 1
            'TOP X
            Dim OneAreaJMax As Integer = CInt(Int(clsRapFile.gIdo_Cnt_MESH / jj))
            If clsRapFile.gIdo_Cnt_MESH Mod jj > 0 Then OneAreaJMax += 1

            ' Draws straight onto the freshly loaded bitmap held by PictureBox1.Image; the Refresh
            ' below shows the result.
            Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

            ' Fixed pixel offsets added to every cell corner after scaling. PictureBox1_MouseDown
            ' uses the same values, so its hit test matches what is drawn here.
            Dim DefAdjX As Integer = -54 'X軸補正　デフォルト値
            Dim DefAdjY As Integer = -40 'Y軸補正 デフォルト値 
            ' The y range runs from 48 at the top down to 20, so y_V and yd below are negative,
            ' and rows advance southward while pixel y grows.
            Dim y_min As Double = 48        '緯度最小値
            Dim y_max As Double = 20        '緯度最大値
            Dim x_min As Double = 118       '経度最小値  
            Dim x_max As Double = 150       '経度最大値

            ' Degrees per grid unit: the latitude step is negative and the longitude step
            ' positive. For a 2560-unit longitude extent, x_V = 32 / 2560 = 0.0125.
            Dim y_V As Double = (y_max - y_min) / clsRapFile.gIdo_Cnt_MESH
            Dim x_V As Double = (x_max - x_min) / clsRapFile.gKeido_Cnt_MESH

            ' Pixels per degree. A 1000-pixel-wide image gives xd = (1000 − 40) / 32 = 30, and an
            ' 800-pixel-high image gives yd = 810 / −28 ≈ −28.93.
            Dim xd As Double = (PictureBox1.Image.Width - 40) / (x_max - x_min)
            Dim yd As Double = (PictureBox1.Image.Height + 10) / (y_max - y_min)

            '罫線（枠線）
            Dim myPen As New Pen(Color.Black, 0.1)
            Dim myFont As New Font("Arial", 8)
            ' Alpha 128 of 255 keeps the map visible under the red fill of selected cells.
            Dim myBrush As New SolidBrush(Color.FromArgb(128, Color.Red))

            ' JC and IC are the grid-unit offsets of the current cell's top-left corner, stepped
            ' by jj per row and by n per column.
            JC = 0
            For i As Integer = 0 To OneAreaJMax - 1
                ' Last grid unit of this row. The cell spans JC to JC + jj − 1, so its far edge
                ' stops one unit step short of the next row.
                Dim ii2 As Integer = JC + jj - 1

                IC = 0
                For j As Integer = 0 To OneAreaIMax - 1
                    Dim j2 As Integer = IC + n - 1

                    ' Corner coordinates in degrees. With x_V = 0.0125 and IC = 640, x1 = 118 + 8
                    ' = 126.
                    Dim x1 As Double = x_min + (x_V * IC)
                    Dim y1 As Double = y_min + (y_V * JC)
                    Dim x2 As Double = x_min + (x_V * j2)
                    Dim y2 As Double = y_min + (y_V * ii2)

                    ' Converts degrees to pixels. With xd = 30, x1 = 138 gives (138 − 118) × 30 −
                    ' 54 = 546; with yd ≈ −28.93, y1 = 36 gives (36 − 48) × −28.93 − 40 ≈ 307.
                    Dim dx1 As Double = (x1 - x_min) * xd + DefAdjX
                    Dim dy1 As Double = (y1 - y_min) * yd + DefAdjY

                    Dim dx2 As Double = (x2 - x_min) * xd + DefAdjX
                    Dim dy2 As Double = (y2 - y_min) * yd + DefAdjY

                    '１次メッシュ検索コード
                    Dim DispCode As String = CInt((y1 * 1.5)).ToString.Trim
                    ' Together with DispCode above, builds the four-character primary code: two
                    ' digits from CInt(y1 × 1.5) followed by the last two digits of CInt(x1). For
                    ' y1 = 36 and x1 = 138 this gives "54" and "38", so "5438"; CInt rounds to the
                    ' nearest integer, with halves going to even.
                    Dim DispField As String = CInt((x1)).ToString.Trim
                    DispField = DispField.Substring(DispField.Length - 2, 2)
                    Dim strTemp As String = DispCode.Trim & DispField.Trim
                    ' Linear search of the code list. A cell whose code is absent is neither
                    ' outlined nor labelled, so only known primary cells appear on the map.
                    For k As Integer = 0 To gDEF_Mesh1Code.Length - 1
                        If strTemp.Trim = gDEF_Mesh1Code(k).Trim Then
                            ' States 1 and 2 both fill the cell and list it.
                            If pMeshCodeOnOff(k) = 1 Then
                                Dim myRectangleF As New RectangleF(dx1, dy1, dx2 - dx1, dy2 - dy1)
                                g.FillRectangle(myBrush, myRectangleF)
                                If (aPutList = 1) Then
                                    ListBox1.Items.Add(pMeshFullCode(k).Trim)
                                End If
                            ElseIf pMeshCodeOnOff(k) = 2 Then
                                Dim myRectangleF As New RectangleF(dx1, dy1, dx2 - dx1, dy2 - dy1)
                                g.FillRectangle(myBrush, myRectangleF)
                                If (aPutList = 1) Then
                                    ListBox1.Items.Add(pMeshFullCode(k).Trim)
                                End If
                                ' Commits the pending selection, so after this redraw the cell
                                ' behaves like any other selected one.
                                pMeshCodeOnOff(k) = 1
                            End If
                            ' The outline and label are drawn for every known cell, selected or
                            ' not. The label sits at the cell's left edge, halfway down.
                            g.DrawLine(myPen, CInt(dx1), CInt(dy1), CInt(dx2), CInt(dy1))
                            g.DrawLine(myPen, CInt(dx2), CInt(dy1), CInt(dx2), CInt(dy2))
                            g.DrawLine(myPen, CInt(dx1), CInt(dy2), CInt(dx2), CInt(dy2))
                            g.DrawLine(myPen, CInt(dx1), CInt(dy1), CInt(dx1), CInt(dy2))
                            g.DrawString(strTemp, myFont, Brushes.Black, CInt(dx1), CInt((dy1 + dy2) * 0.5))
                            ' Only the first matching entry of gDEF_Mesh1Code is used for a cell.
                            Exit For
                        End If
                    Next
                    IC += n
                Next
                JC += jj
            Next
            g.Dispose()
            myPen.Dispose()
            myFont.Dispose()
            myBrush.Dispose()

            ' Needed because the bitmap was changed in place after it had been assigned to Image.
            PictureBox1.Refresh()
            If (aPutList = 1) Then
                ' Reselects the entry equal to lblMeshNo, so the code last picked by a click, by
                ' typing or by a file load stays highlighted after the rebuild. Items(k) is an
                ' Object, compared with the String through late binding.
                For k As Integer = 0 To ListBox1.Items.Count - 1
                    If ListBox1.Items(k) = lblMeshNo.Text.Trim Then
                        ListBox1.SelectedIndex = k
                        Exit For
                    End If
                Next
            End If

            ' lblCount always shows the number of selected primary cells. At level 1, lblCounts
            ' shows that same number; at levels 2 and 3 it shows the length of gLoad_MeshData2 or
            ' 3, or 0 when that array is Nothing.
            If iMesh_Type = 1 Then
                If gLoad_MeshData1 Is Nothing Then
                    lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                    lblCounts.Text = CStr(Me.ListBox1.Items.Count).Trim
                Else
                    lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                    lblCounts.Text = CStr(Me.ListBox1.Items.Count).Trim
                End If
            ElseIf iMesh_Type = 2 Then
                If gLoad_MeshData2 Is Nothing Then
                    lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                    lblCounts.Text = "0"
                Else
                    lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                    lblCounts.Text = CStr(gLoad_MeshData2.Length).Trim
                End If
            ElseIf iMesh_Type = 3 Then
                If gLoad_MeshData3 Is Nothing Then
                    lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                    lblCounts.Text = "0"
                Else
                    lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                    lblCounts.Text = CStr(gLoad_MeshData3.Length).Trim
                End If
            End If
        Catch ex As Exception
            '       実行errorのときの処理を記述します。
            MsgBox("メッシュ表示に失敗しました。", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "メッシュ作画確認")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same write-back and pruning as Button7_Click without closing the form.
    ''' gLoad_MeshData1 becomes the list contents, and gLoad_MeshData2 and 3 keep only the entries
    ''' whose first four characters are in that list. It then checks the chosen level and every
    ''' coarser one for data and warns on the first empty one.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            Dim i As Integer
            Dim j As Integer
            Dim ss() As String
            Dim n As Integer
            Dim strCode As String
            Dim strCodeH1 As String
            Dim strCodeH2 As String
            '----------------------------------------------------

            n = ListBox1.Items.Count
            ' An empty list gives ReDim (−1), an empty array rather than Nothing, which the Length
            ' < 1 checks below catch.
            ReDim gLoad_MeshData1(n - 1)
            For i = 0 To n - 1
                gLoad_MeshData1(i) = ListBox1.Items(i).ToString.Trim
            Next
            ' Scratch buffer of fixed capacity for the entries one level keeps; n counts them.
            ReDim ss(8601600)
            '2次メッシュ
            If gLoad_MeshData2 Is Nothing = False Then
                '----------------------------------------------------
                '１次メッシュデータファイル
                '----------------------------------------------------
                n = 0
                ' Keeps a level-2 entry only when its four-character prefix is still a selected
                ' primary code. With the list {"5339"} and level 2 {"533900", "543800"}, only
                ' "533900" survives. An entry shorter than four characters throws, and the empty
                ' Catch ends the pruning at that point.
                For i = 0 To gLoad_MeshData2.Length - 1
                    strCode = gLoad_MeshData2(i).Trim
                    strCodeH1 = strCode.Substring(0, 4)
                    Dim iPut As Integer = 0
                    For j = 0 To gLoad_MeshData1.Length - 1
                        strCodeH2 = gLoad_MeshData1(j).Trim
                        If strCodeH1 = strCodeH2 Then
                            iPut = 1
                            Exit For
                        End If
                    Next
                    If iPut = 1 Then
                        ss(n) = strCode.Trim
                        n += 1
                    End If
                Next
                ' Replaces the level with the surviving entries; when none survive it becomes an
                ' empty array.
                ReDim gLoad_MeshData2(n - 1)
                For i = 0 To n - 1
                    gLoad_MeshData2(i) = ss(i).Trim
                Next
            End If
            '3次メッシュ
            If gLoad_MeshData3 Is Nothing = False Then
                '----------------------------------------------------
                '１次メッシュデータファイル
                '----------------------------------------------------
                n = 0
                ' Level 3 is filtered against the primary list directly, not against the surviving
                ' level-2 entries.
                For i = 0 To gLoad_MeshData3.Length - 1
                    strCode = gLoad_MeshData3(i).Trim
                    strCodeH1 = strCode.Substring(0, 4)
                    Dim iPut As Integer = 0
                    For j = 0 To gLoad_MeshData1.Length - 1
                        strCodeH2 = gLoad_MeshData1(j).Trim
                        If strCodeH1 = strCodeH2 Then
                            iPut = 1
                            Exit For
                        End If
                    Next
                    If iPut = 1 Then
                        ss(n) = strCode.Trim
                        n += 1
                    End If
                Next
                ReDim gLoad_MeshData3(n - 1)
                For i = 0 To n - 1
                    gLoad_MeshData3(i) = ss(i).Trim
                Next
            End If
            ' Shrinks the scratch buffer to an empty array so its storage can be released.
            ReDim ss(-1)

        Catch ex As Exception
        End Try
        Try
            ' Each level also needs every coarser level to be non-empty. The message names the
            ' chosen level, and the title names the level found missing.
            Select Case cmbMeshType.SelectedIndex + 1
                Case 1
                    If gLoad_MeshData1 Is Nothing = True Then
                        MessageBox.Show("「1次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData1.Length < 1 Then
                        MessageBox.Show("「1次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Case 2
                    If gLoad_MeshData1 Is Nothing = True Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData1.Length < 1 Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData2 Is Nothing = True Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData2.Length < 1 Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ' Only this case stores gDEF_MESH_TYPE; cases 1 and 3 only validate.
                    gDEF_MESH_TYPE = 2
                Case 3
                    If gLoad_MeshData1 Is Nothing = True Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData1.Length < 1 Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData2 Is Nothing = True Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData2.Length < 1 Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData3 Is Nothing = True Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「3次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If gLoad_MeshData3.Length < 1 Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「3次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Turns the click into image pixels, walks the same grid as Init_Mesh and acts on the first
    ''' known cell whose rectangle contains the point. At level 1 it toggles that cell. At levels 2
    ''' and 3 it opens frm_SetupMesh2 or frm_SetupMesh3 modally for the cell and then rebuilds the
    ''' marks from the finer data. Clicks in the gaps between cells, or on unknown cells, change
    ''' nothing.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' StretchImage scales the image to the control, so control coordinates must be rescaled.
        ' On a 500-pixel-wide control showing a 1000-pixel-wide image, e.X = 250 becomes 500.
        Dim x3 As Double = e.X * PictureBox1.Image.Width / PictureBox1.Width
        Dim y3 As Double = e.Y * PictureBox1.Image.Height / PictureBox1.Height


        Dim  iMesh_Type  As Integer
        Dim  n           As Integer
        Dim  jj          As Integer
        Dim  IC          As Integer
        Dim  JC          As Integer

        ' The grid, offsets and scales below must stay identical to those in Init_Mesh, or clicks
        ' would land on cells other than the ones drawn.
        n  = pDEF_MESH_TYPEDD1
        jj = pDEF_MESH_TYPEDD1


        iMesh_Type = cmbMeshType.SelectedIndex + 1

        'TOP Y
        Dim OneAreaIMax As Integer = CInt(Int(clsRapFile.gKeido_Cnt_MESH / n))
        If clsRapFile.gKeido_Cnt_MESH Mod n > 0 Then OneAreaIMax += 1
        'TOP X
        Dim OneAreaJMax As Integer = CInt(Int(clsRapFile.gIdo_Cnt_MESH / jj))
        If clsRapFile.gIdo_Cnt_MESH Mod jj > 0 Then OneAreaJMax += 1

        Dim DefAdjX As Integer = -54 'X軸補正　デフォルト値
        Dim DefAdjY As Integer = -40 'Y軸補正 デフォルト値 
        Dim y_min As Double = 48        '緯度最小値
        Dim y_max As Double = 20        '緯度最大値
        Dim x_min As Double = 118       '経度最小値  
        Dim x_max As Double = 150       '経度最大値

        Dim y_V As Double = (y_max - y_min) / clsRapFile.gIdo_Cnt_MESH
        Dim x_V As Double = (x_max - x_min) / clsRapFile.gKeido_Cnt_MESH

        Dim xd As Double = (PictureBox1.Image.Width - 40) / (x_max - x_min)
        Dim yd As Double = (PictureBox1.Image.Height + 10) / (y_max - y_min)

        '罫線（枠線）
        Dim myPen As New Pen(Color.Black, 0.1)
        Try
            JC = 0
            For i As Integer = 0 To OneAreaJMax - 1
                Dim ii2 As Integer = JC + jj - 1
                IC = 0
                For j As Integer = 0 To OneAreaIMax - 1
                    Dim j2 As Integer = IC + n - 1

                    Dim x1 As Double = x_min + (x_V * IC)
                    Dim y1 As Double = y_min + (y_V * JC)
                    Dim x2 As Double = x_min + (x_V * j2)
                    Dim y2 As Double = y_min + (y_V * ii2)

                    Dim dx1 As Double = (x1 - x_min) * xd + DefAdjX
                    Dim dy1 As Double = (y1 - y_min) * yd + DefAdjY

                    Dim dx2 As Double = (x2 - x_min) * xd + DefAdjX
                    Dim dy2 As Double = (y2 - y_min) * yd + DefAdjY

                    '１次メッシュ検索コード
                    Dim DispCode As String = CInt((y1 * 1.5)).ToString.Trim
                    Dim DispField As String = CInt((x1)).ToString.Trim
                    DispField = DispField.Substring(DispField.Length - 2, 2)
                    Dim strTemp1 As String = DispCode.Trim & DispField.Trim
                    ' Bounds are inclusive on both sides. Because yd is negative, dy1 is the top
                    ' edge and dy2 the bottom edge, as the comparisons require.
                    If dx1 <= x3 And x3 <= dx2 _
                    And dy1 <= y3 And y3 <= dy2 Then
                        For k As Integer = 0 To gDEF_Mesh1Code.Length - 1
                            If strTemp1.Trim = gDEF_Mesh1Code(k).Trim Then
                                ' The clicked code becomes current in both labels, so the
                                ' Init_Mesh at the end reselects it in the list.
                                lblMeshNo.Text = strTemp1.Trim
                                txtMeshNo.Text = strTemp1.Trim
                                Dim myRectangleF As New RectangleF(dx1, dy1, dx2 - dx1, dy2 - dy1)
                                If iMesh_Type = 1 Then
                                    ' An unselected cell becomes pending (2) and is committed by
                                    ' the Init_Mesh at the end; a cell in any other state is
                                    ' cleared.
                                    If pMeshCodeOnOff(k) = 0 Then
                                        pMeshCodeOnOff(k) = 2
                                        pMeshFullCode(k) = strTemp1.Trim
                                    Else
                                        pMeshCodeOnOff(k) = 0
                                        pMeshFullCode(k) = ""
                                    End If
                                    toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして設定してください。"
                                ElseIf iMesh_Type = 2 Then
                                    '----------------------------------------------------------------------------------------------
                                    '2次メッシュの抽出処理作成
                                    '----------------------------------------------------------------------------------------------
                                    pMeshCodeOnOff(k) = 2
                                    ' The cell is marked and drawn as selected while the level-2
                                    ' dialog is open, and gDEF_MESH_NAME1 passes its code to that
                                    ' dialog.
                                    pMeshFullCode(k) = strTemp1.Trim
                                    Init_Mesh(1)
                                    modComParameter.gDEF_MESH_NAME1 = strTemp1.Trim
                                    Dim frmMesh2 As Form = New frm_SetupMesh2
                                    frmMesh2.ShowInTaskbar = False
                                    Application.DoEvents()
                                    ' Blocks until the child dialog closes. Afterwards the
                                    ' temporary mark is removed, and Setup_Mesh2 rebuilds every
                                    ' mark from whatever the dialog left in gLoad_MeshData2.
                                    frmMesh2.ShowDialog()
                                    frmMesh2.Dispose()
                                    pMeshCodeOnOff(k) = 0
                                    pMeshFullCode(k) = ""
                                    Init_Mesh(1)
                                    Setup_Mesh2()
                                    If gOk_CancelFlag = True Then
                                    End If
                                    ' These labels are set here and set again by the shared
                                    ' Init_Mesh call below.
                                    If gLoad_MeshData2 Is Nothing = True Then
                                        lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                                        lblCounts.Text = "0"
                                    Else
                                        lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                                        lblCounts.Text = CStr(gLoad_MeshData2.Length).Trim
                                    End If
                                    toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして選択してください。"
                                    '----------------------------------------------------------------------------------------------
                                    '----------------------------------------------------------------------------------------------
                                ElseIf iMesh_Type = 3 Then
                                    ' Same sequence as level 2, using frm_SetupMesh3 and
                                    ' gLoad_MeshData3; the redraw after Setup_Mesh3 comes from the
                                    ' shared Init_Mesh below.
                                    pMeshCodeOnOff(k) = 2
                                    pMeshFullCode(k) = strTemp1.Trim
                                    Init_Mesh(1)
                                    modComParameter.gDEF_MESH_NAME1 = strTemp1.Trim
                                    Dim frmMesh3 As Form = New frm_SetupMesh3
                                    frmMesh3.ShowInTaskbar = False
                                    Application.DoEvents()
                                    frmMesh3.ShowDialog()
                                    frmMesh3.Dispose()
                                    pMeshCodeOnOff(k) = 0
                                    pMeshFullCode(k) = ""
                                    Setup_Mesh3()
                                    If gOk_CancelFlag = True Then
                                    End If
                                    If gLoad_MeshData3 Is Nothing = True Then
                                        lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                                        lblCounts.Text = "0"
                                    Else
                                        lblCount.Text = CStr(Me.ListBox1.Items.Count).Trim
                                        lblCounts.Text = CStr(gLoad_MeshData3.Length).Trim
                                    End If
                                    toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして選択してください。"
                                End If
                                ' Final redraw and list rebuild for every level, which commits any
                                ' pending mark; Exit Sub stops after the first matching cell.
                                Init_Mesh(1)
                                Exit Sub
                            End If
                        Next
                    End If
                    IC += n
                Next
                JC += jj
            Next
        Catch ex As Exception
        End Try
        ' Reached only when no known cell contains the click, or when an exception ends the scan.
        toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして選択してください。"
        myPen.Dispose()
    End Sub

    'クリアボタン
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Clears the working selection and all three module-level levels at once. The opening
        ' snapshot in pSave_MeshData is kept, so Button5 can still restore it.
        Array.Clear(pMeshFullCode, 0, pMeshFullCode.Length)
        Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length)
        gLoad_MeshData1 = Nothing
        gLoad_MeshData2 = Nothing
        gLoad_MeshData3 = Nothing
        ' With lblMeshNo reset, the Init_Mesh below has nothing to reselect in the emptied list.
        lblMeshNo.Text = "----"
        txtMeshNo.Text = ""
        Init_Mesh(1)

        toolLblMsg1.Text = "メッシュ番号がクリアされました。"

    End Sub
    '抽出メッシュの読み込み
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The starting folder comes from the last CSV path when that file still exists, otherwise
        ' from the desktop; either way, the stored value then ends in a backslash.
        If System.IO.File.Exists(pMesh_CSV_File) = True Then
            pMesh_CSV_File = modComParameter.ComParam.Get_Directory_Name(pMesh_CSV_File) & "\"
        Else
            pMesh_CSV_File = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) & "\"
        End If

        Dim ofd As New OpenFileDialog() '初期状態
        ofd.FileName = "" 'デフォルトファイル名
        ofd.InitialDirectory = modComParameter.ComParam.Get_Directory_Name(pMesh_CSV_File)  'デフォルトフォルダ
        ofd.Filter = "CSVファイル(*.CSV;*.csv)|*.CSV;*.csv|すべてのファイル(*.*)|*.*"       '拡張子(テキスト⇒*.txt,すべて⇒*.*)
        ofd.FilterIndex = 1
        ofd.Title = "1次メッシュ抽出(CSV)開くファイルを選択してください" '指定
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True 'ファイルが存在しない場合警告表示(初期:TRUE)
        ofd.CheckPathExists = True 'パスが存在しない場合警告表示(初期:TRUE)

        '▼ ここから ▼
        If ofd.ShowDialog() = DialogResult.OK Then
            ' Cancelling leaves pMesh_CSV_File holding the folder value set above.
            pMesh_CSV_File = ofd.FileName
        Else
            Exit Sub
        End If

        Application.DoEvents()
        Try
            ' The file is checked into new selection arrays. They and the lines replace the
            ' selection and gLoad_MeshData1 only when the whole file has passed, so a rejected or
            ' unreadable file leaves the selection as it was.
            Dim wFullCode(pMeshFullCode.Length - 1) As String
            Dim wOnOff(pMeshCodeOnOff.Length - 1) As Integer
            Dim wLoad_Data() As String = System.IO.File.ReadAllLines(pMesh_CSV_File, System.Text.Encoding.GetEncoding(932))
            ' Each line must be exactly four characters as read, before Trim. A line of any other
            ' length, including an empty line or one with spaces, stops the load with an error and
            ' changes nothing. Lines that match no known code are kept in gLoad_MeshData1 but mark
            ' no cell.
            For ii As Integer = 0 To gDEF_Mesh1Code.Length - 1
                For jj As Integer = 0 To wLoad_Data.Length - 1
                    If wLoad_Data(jj).Length <> 4 Then
                        MessageBox.Show("1次メッシュ番号を指定してください。", "抽出1次メッシュの読み込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    If gDEF_Mesh1Code(ii).Trim = wLoad_Data(jj).Trim Then
                        ' lblMeshNo ends up with the line for the last matching code in
                        ' gDEF_Mesh1Code order, which Init_Mesh then reselects.
                        lblMeshNo.Text = wLoad_Data(jj).Trim
                        txtMeshNo.Text = wLoad_Data(jj).Trim
                        wOnOff(ii) = 1
                        wFullCode(ii) = wLoad_Data(jj).Trim
                        Exit For
                    End If
                Next
            Next
            ' The file's lines become the primary level, the finer levels are cleared, and level 1
            ' is recorded, while the combo is left as it is.
            gLoad_MeshData1 = wLoad_Data
            pMeshCodeOnOff = wOnOff
            pMeshFullCode = wFullCode
            gLoad_MeshData2 = Nothing
            gLoad_MeshData3 = Nothing
            gDEF_MESH_TYPE = 1
            Init_Mesh(1)
            toolLblMsg1.Text = "1次メッシュ抽出(CSV)ファイルを読み込みました。"
        Catch ex As Exception
            MessageBox.Show("1次メッシュ・ファイル(CSV)が正しく読み込めませんでした。", "抽出メッシュ・データの読み込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ファイル・データの保存
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Same starting-folder rule as Button3_Click.
        If System.IO.File.Exists(pMesh_CSV_File) = True Then
            pMesh_CSV_File = modComParameter.ComParam.Get_Directory_Name(pMesh_CSV_File) & "\"
        Else
            pMesh_CSV_File = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory) & "\"
        End If

        Dim sfd As New SaveFileDialog
        sfd.FileName = modComParameter.ComParam.Get_File_Name(pMesh_CSV_File)
        sfd.InitialDirectory = modComParameter.ComParam.Get_Directory_Name(pMesh_CSV_File)
        sfd.Filter = "CSVファイル(*.CSV;*.csv)|*.CSV;*.csv|すべてのファイル(*.*)|*.*"
        sfd.FilterIndex = 1
        sfd.Title = "抽出1次メッシュ設定の保存先のファイルを選択してください"
        sfd.RestoreDirectory = True
        ' OverwritePrompt asks before an existing file is replaced; the StreamWriter below then
        ' overwrites it, because append is False.
        sfd.OverwritePrompt = True
        sfd.CheckPathExists = True
        '▼ ここから ▼
        If sfd.ShowDialog() = DialogResult.OK Then
            pMesh_CSV_File = sfd.FileName.Trim
        Else
            Exit Sub
        End If

        Try
            '----------------------------------------------------
            'フォルダ存在チェック⇒フォルダ作成
            '----------------------------------------------------
            Dim strPath As String = modComParameter.ComParam.Get_Directory_Name(pMesh_CSV_File)
            If Not System.IO.Directory.Exists(strPath) Then
                System.IO.Directory.CreateDirectory(strPath)
                Application.DoEvents()
            End If

            Dim sw As New System.IO.StreamWriter( _
                                                  pMesh_CSV_File, _
                                                  False, _
                                                  System.Text.Encoding.GetEncoding(932))

            ' Writes one list entry per line, so the file holds the selected primary codes in the
            ' order Init_Mesh listed them, in the four-character form Button3_Click accepts.
            For i As Integer = 0 To ListBox1.Items.Count - 1
                Dim csvData As String = ListBox1.Items(i).Trim
                sw.WriteLine(csvData)
            Next
            sw.Close()
            sw = Nothing
            ' Saving records level 1 in gDEF_MESH_TYPE without changing the combo.
            gDEF_MESH_TYPE = 1
            toolLblMsg1.Text = "1次メッシュ抽出(CSV)ファイルを保存しました。"
        Catch ex As Exception
            MessageBox.Show("抽出1次メッシュの保存に失敗しました。", "抽出メッシュ・データの保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '設定終了
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Pruning identical to Button2_Click: the list becomes gLoad_MeshData1, and the finer
        ' levels keep only entries under those primary codes. Errors here are swallowed, and the
        ' checks below still run on whatever state the arrays were left in.
        Try
            Dim i As Integer
            Dim j As Integer
            Dim ss() As String
            Dim n As Integer
            Dim strCode As String
            Dim strCodeH1 As String
            Dim strCodeH2 As String
            '----------------------------------------------------

            n = ListBox1.Items.Count
            ReDim gLoad_MeshData1(n - 1)
            For i = 0 To n - 1
                gLoad_MeshData1(i) = ListBox1.Items(i).ToString.Trim
            Next
            ReDim ss(8601600)
            '2次メッシュ
            If gLoad_MeshData2 Is Nothing = False Then
                '----------------------------------------------------
                '１次メッシュデータファイル
                '----------------------------------------------------
                n = 0
                For i = 0 To gLoad_MeshData2.Length - 1
                    strCode = gLoad_MeshData2(i).Trim
                    strCodeH1 = strCode.Substring(0, 4)
                    Dim iPut As Integer = 0
                    For j = 0 To gLoad_MeshData1.Length - 1
                        strCodeH2 = gLoad_MeshData1(j).Trim
                        If strCodeH1 = strCodeH2 Then
                            iPut = 1
                            Exit For
                        End If
                    Next
                    If iPut = 1 Then
                        ss(n) = strCode.Trim
                        n += 1
                    End If
                Next
                ReDim gLoad_MeshData2(n - 1)
                For i = 0 To n - 1
                    gLoad_MeshData2(i) = ss(i).Trim
                Next
            End If
            '3次メッシュ
            If gLoad_MeshData3 Is Nothing = False Then
                '----------------------------------------------------
                '１次メッシュデータファイル
                '----------------------------------------------------
                n = 0
                For i = 0 To gLoad_MeshData3.Length - 1
                    strCode = gLoad_MeshData3(i).Trim
                    strCodeH1 = strCode.Substring(0, 4)
                    Dim iPut As Integer = 0
                    For j = 0 To gLoad_MeshData1.Length - 1
                        strCodeH2 = gLoad_MeshData1(j).Trim
                        If strCodeH1 = strCodeH2 Then
                            iPut = 1
                            Exit For
                        End If
                    Next
                    If iPut = 1 Then
                        ss(n) = strCode.Trim
                        n += 1
                    End If
                Next
                ReDim gLoad_MeshData3(n - 1)
                For i = 0 To n - 1
                    gLoad_MeshData3(i) = ss(i).Trim
                Next
            End If
            ReDim ss(-1)

        Catch ex As Exception
        End Try
        Try
            ' When the chosen level or a coarser one is empty, the form warns and closes at once
            ' without asking. It records the deepest complete level: 0 with no primary data, 1
            ' when level 2 is missing, 2 when level 3 is missing. These early closes leave
            ' gOk_CancelFlag untouched.
            Select Case cmbMeshType.SelectedIndex + 1
                Case 1
                    If gLoad_MeshData1 Is Nothing = True Then
                        MessageBox.Show("「1次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 0
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData1.Length < 1 Then
                        MessageBox.Show("「1次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 0
                        Me.Close()
                        Exit Sub
                    End If
                    Dim strMessage As String = "「1次メッシュ」抽出設定でよろしいですか？"
                    ' No keeps the form open, with the pruned data already written back to the
                    ' module arrays.
                    If MessageBox.Show(strMessage, "メッシュ設定確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                    gDEF_MESH_TYPE = 1
                Case 2
                    If gLoad_MeshData1 Is Nothing = True Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 0
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData1.Length < 1 Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 0
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData2 Is Nothing = True Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 1
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData2.Length < 1 Then
                        MessageBox.Show("「2次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 1
                        Me.Close()
                        Exit Sub
                    End If
                    Dim strMessage As String = "「2次メッシュ」抽出設定でよろしいですか？"
                    If MessageBox.Show(strMessage, "メッシュ設定確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                    gDEF_MESH_TYPE = 2
                Case 3
                    If gLoad_MeshData1 Is Nothing = True Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 0
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData1.Length < 1 Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「1次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 0
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData2 Is Nothing = True Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 1
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData2.Length < 1 Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「2次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 1
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData3 Is Nothing = True Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「3次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 2
                        Me.Close()
                        Exit Sub
                    End If
                    If gLoad_MeshData3.Length < 1 Then
                        MessageBox.Show("「3次メッシュ」抽出の設定がありません。", "「3次メッシュ」抽出設定確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        gDEF_MESH_TYPE = 2
                        Me.Close()
                        Exit Sub
                    End If
                    Dim strMessage As String = "「3次メッシュ」抽出設定でよろしいですか？"
                    If MessageBox.Show(strMessage, "メッシュ設定確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                    gDEF_MESH_TYPE = 3
            End Select
        Catch ex As Exception
            ' An unexpected error records no level, but the form still closes as confirmed below.
            gDEF_MESH_TYPE = 0
        End Try
        ' Reached after Yes on the confirmation or after an exception; in both cases the caller
        ' sees gOk_CancelFlag = True.
        gOk_CancelFlag = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' After Yes, every level is restored from the snapshot taken on opening; No leaves the edits
    ''' in place. Closing here sets gOk_CancelFlag = False.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim strMessage As String = "メッシュ抽出設定をキャンセルしてもよろしいですか？"
        If MessageBox.Show(strMessage, "メッシュ設定キャンセル確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub                            ' 処理の中断
        End If
        '----------------------------------------------------------------------------------
        '現在のメッシュ情報を保存用に戻す
        '----------------------------------------------------------------------------------
        Load_Mesh_Data()
        Application.DoEvents()
        gOk_CancelFlag = False
        Me.Close()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The level is read before validation; typed codes are applied only at level 1.
        Dim iMesh_Type As Integer = cmbMeshType.SelectedIndex + 1
        Dim strMeshNo As String = txtMeshNo.Text.Trim
        Dim iPut As Integer = 0
        Try
            ' The typed text must equal a known primary code after Trim. This check runs at every
            ' level and shows its error even when the level is not 1.
            For i As Integer = 0 To gDEF_Mesh1Code.Length - 1
                If strMeshNo.Trim = gDEF_Mesh1Code(i).Trim Then
                    iPut = 1
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        If iPut = 0 Then
            MessageBox.Show("正しく1次メッシュ番号(####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtMeshNo.Focus()
            txtMeshNo.SelectAll()
            Exit Sub
        End If
        ' At levels 2 and 3 a valid code is accepted silently and nothing changes.
        If iMesh_Type <> 1 Then Exit Sub        '1Mesh input only
        If strMeshNo.Trim = "" Then
            MessageBox.Show("メッシュ番号が入力されておりません。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtMeshNo.Focus()
            txtMeshNo.SelectAll()
            Exit Sub
        End If
        ' The code has already matched a list entry, so this rejects only list entries that are
        ' not four characters after Trim.
        If strMeshNo.Length <> 4 Then
            MessageBox.Show("正しく1次メッシュ番号(####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        'メッシュ座標チェック

        Try
            For i As Integer = 0 To gDEF_Mesh1Code.Length - 1
                If gDEF_Mesh1Code(i).Trim = strMeshNo.Substring(0, 4).Trim Then
                    ' Marks the cell pending, and Init_Mesh then draws it, lists it and commits
                    ' it. Entering a code that is already selected keeps it selected instead of
                    ' toggling it.
                    pMeshCodeOnOff(i) = 2
                    pMeshFullCode(i) = strMeshNo.Trim
                    Exit For
                End If
            Next
            Init_Mesh(1)
            toolLblMsg1.Text = "メッシュ番号が設定されました。"
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Removes one selection after confirmation: finds the primary slot whose pMeshFullCode equals
    ''' the double-clicked text, clears it and redraws. Answering No returns without a redraw, and
    ''' text matching no slot only redraws.
    ''' </summary>
    Private Sub ListBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' A double click on an empty list, or with no item selected, has nothing to remove.
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim strTemp As String = ListBox1.SelectedItem.ToString.Trim
        Dim j As Integer
        Dim reply As System.Windows.Forms.DialogResult
        Try
            For j = 0 To gDEF_Mesh1Code.Length - 1
                ' Unselected slots are Nothing after ReDim or Array.Clear, so they are skipped
                ' before Trim.
                If pMeshFullCode(j) IsNot Nothing Then
                    If pMeshFullCode(j).Trim = strTemp.Trim Then
                        reply = MessageBox.Show("1次メッシュ番号:" & strTemp.Trim & "を削除してもよろしいですか？", "メッシュ番号の削除", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If reply = DialogResult.Yes Then
                            pMeshCodeOnOff(j) = 0
                            pMeshFullCode(j) = ""
                        Else
                            Exit Sub
                        End If
                        Exit For
                    End If
                End If
            Next
            Init_Mesh(1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the code box acts like Button6; other keys pass through unchanged.
    ''' </summary>
    Private Sub txtMeshNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMeshNo.KeyPress
        If e.KeyChar = Chr(13) Then
            Button6_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Re-marks cells from the finest saved level (3, then 2, then 1), whichever level is chosen,
    ''' then redraws and rebuilds the list. Only level 1 leaves GroupBox1 and GroupBox2 enabled.
    ''' When any level is saved, marks not yet written back by Button2 or Button7 are replaced by
    ''' the saved ones; when none is saved, the current marks stay.
    ''' </summary>
    Private Sub cmbMeshType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMeshType.SelectedIndexChanged
        Dim iMesh_Type As Integer = cmbMeshType.SelectedIndex + 1
        Try
            If iMesh_Type = 1 Then
                toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして設定してください。"
                Me.GroupBox1.Enabled = True
                Me.GroupBox2.Enabled = True
                ' The cell size is 80 grid units at every level.
                pDEF_MESH_TYPEDD1 = 80
                If (gLoad_MeshData3 Is Nothing) = False Then
                    Setup_Mesh3()
                ElseIf (gLoad_MeshData2 Is Nothing) = False Then
                    Setup_Mesh2()
                ElseIf (gLoad_MeshData1 Is Nothing) = False Then
                    Setup_Mesh1()
                End If
                Init_Mesh()
            ElseIf iMesh_Type = 2 Then
                toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして選択してください。"
                Me.GroupBox1.Enabled = False
                Me.GroupBox2.Enabled = False
                pDEF_MESH_TYPEDD1 = 80
                If (gLoad_MeshData3 Is Nothing) = False Then
                    Setup_Mesh3()
                ElseIf (gLoad_MeshData2 Is Nothing) = False Then
                    Setup_Mesh2()
                ElseIf (gLoad_MeshData1 Is Nothing) = False Then
                    Setup_Mesh1()
                End If
                Init_Mesh()
            ElseIf iMesh_Type = 3 Then
                toolLblMsg1.Text = "マウスで地図の四角(□)をクリックして選択してください。"
                Me.GroupBox1.Enabled = False
                Me.GroupBox2.Enabled = False
                pDEF_MESH_TYPEDD1 = 80
                If (gLoad_MeshData3 Is Nothing) = False Then
                    Setup_Mesh3()
                ElseIf (gLoad_MeshData2 Is Nothing) = False Then
                    Setup_Mesh2()
                ElseIf (gLoad_MeshData1 Is Nothing) = False Then
                    Setup_Mesh1()
                End If
                Init_Mesh()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the working selection with the primary cells referenced by gLoad_MeshData1. Each
    ''' known code is set to 1 when some entry's first four characters equal it, and its
    ''' pMeshFullCode becomes that four-character code. An entry shorter than four characters throws
    ''' into the empty Catch, leaving only the codes already processed marked.
    ''' </summary>
    Private Sub Setup_Mesh1()
        Dim j2 As Integer
        Try
            '----------------------------------------------------
            '抽出メッシュの読み込みをクリアー
            '----------------------------------------------------
            Array.Clear(pMeshFullCode, 0, pMeshFullCode.Length)
            Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length)
            '----------------------------------------------------
            '抽出更新
            '----------------------------------------------------
            Dim strCode As String
            Dim strDisp As String
            For j As Integer = 0 To gDEF_Mesh1Code.Length - 1
                For j2 = 0 To gLoad_MeshData1.Length - 1
                    strDisp = gLoad_MeshData1(j2).Trim
                    strCode = strDisp.Substring(0, 4)
                    If gDEF_Mesh1Code(j).Trim = strCode.Trim Then
                        pMeshCodeOnOff(j) = 1
                        pMeshFullCode(j) = strCode.Trim
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as Setup_Mesh1, driven by gLoad_MeshData2. For example, the entry "533900" marks
    ''' primary cell "5339", and several entries under one primary code mark it only once.
    ''' </summary>
    Private Sub Setup_Mesh2()
        Dim j2 As Integer
        Try
            '----------------------------------------------------
            '抽出メッシュの読み込みをクリアー
            '----------------------------------------------------
            Array.Clear(pMeshFullCode, 0, pMeshFullCode.Length)
            Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length)
            '----------------------------------------------------
            '抽出更新
            '----------------------------------------------------
            Dim strCode As String
            Dim strDisp As String
            For j As Integer = 0 To gDEF_Mesh1Code.Length - 1
                For j2 = 0 To gLoad_MeshData2.Length - 1
                    strDisp = gLoad_MeshData2(j2).Trim
                    strCode = strDisp.Substring(0, 4)
                    If gDEF_Mesh1Code(j).Trim = strCode.Trim Then
                        pMeshCodeOnOff(j) = 1
                        pMeshFullCode(j) = strCode.Trim
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same rule applied to gLoad_MeshData3, so a primary cell counts as selected when at least one
    ''' of its finer entries is saved.
    ''' </summary>
    Private Sub Setup_Mesh3()
        Dim j2 As Integer
        Try
            '----------------------------------------------------
            '抽出メッシュの読み込みをクリアー
            '----------------------------------------------------
            Array.Clear(pMeshFullCode, 0, pMeshFullCode.Length)
            Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length)
            '----------------------------------------------------
            '抽出更新
            '----------------------------------------------------
            Dim strCode As String
            Dim strDisp As String
            For j As Integer = 0 To gDEF_Mesh1Code.Length - 1
                For j2 = 0 To gLoad_MeshData3.Length - 1
                    strDisp = gLoad_MeshData3(j2).Trim
                    strCode = strDisp.Substring(0, 4)
                    If gDEF_Mesh1Code(j).Trim = strCode.Trim Then
                        pMeshCodeOnOff(j) = 1
                        pMeshFullCode(j) = strCode.Trim
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Makes the clicked entry the current code. It marks that entry's primary cell pending with
    ''' the full entry text, copies the text to both labels, and redraws with aPutList = 0, so the
    ''' list and its selection stay as they are. When the first four characters match no known code,
    ''' only the redraw happens.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        Dim j As Integer
        Dim str_select As String

        Try
            If ListBox1.SelectedItems.Count > 0 = True Then
                str_select = ListBox1.SelectedItems(0).ToString.Trim
                For j = 0 To gDEF_Mesh1Code.Length - 1
                    If gDEF_Mesh1Code(j).Trim = str_select.Substring(0, 4).Trim Then
                        pMeshCodeOnOff(j) = 2
                        pMeshFullCode(j) = str_select.Trim
                        lblMeshNo.Text = str_select.Trim
                        txtMeshNo.Text = str_select.Trim
                        Exit For
                    End If
                Next
                Init_Mesh(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    '現在のメッシュ情報を保存用にコピーする
    '----------------------------------------------------------------------------------
    Private Sub Save_Mesh_Data()
        ' A copy of every level, Nothing included, is kept in the form. The finer dialogs opened
        ' from here change gLoad_MeshData2 and 3 too, so all three make up the snapshot.
        pSave_MeshData = {gLoad_MeshData1?.Clone(), gLoad_MeshData2?.Clone(), gLoad_MeshData3?.Clone()}
    End Sub

    '----------------------------------------------------------------------------------
    '現在のメッシュ情報を保原本に戻す
    '----------------------------------------------------------------------------------
    Private Sub Load_Mesh_Data()
        ' Puts every level back as the snapshot holds it.
        gLoad_MeshData1 = pSave_MeshData(0)
        ' A level that was Nothing on opening goes back to Nothing, which undoes any level the
        ' finer dialogs created meanwhile.
        gLoad_MeshData2 = pSave_MeshData(1)
        gLoad_MeshData3 = pSave_MeshData(2)
    End Sub

End Class
