' Lets the user pick third-order mesh codes inside the first-order area gDEF_MESH_NAME1, by
' clicking an 8×8 grid of second-order cells and a 10×10 grid of third-order cells, by typing a
' code, or by loading a CSV list, and hands the result back through shared globals. Init_Mesh2
' rebuilds both On/Off grids from gLoad_MeshData3 and draws the second-order grid. Init_Mesh3 then
' draws the third-order grid and refills ListBox1 from pMeshCodeOnOff3, so it must run after
' Init_Mesh2 whenever the current cell changes. Edits to the grids reach ListBox1 first, and are
' folded back into gLoad_MeshData3 by dropping blanked entries and appending unlisted codes.
' Button4 writes the merged codes without hyphens in code page 932, Button2 also derives
' gLoad_MeshData1 and gLoad_MeshData2 from them, and Button5 restores the copy taken on opening.
Imports System.IO
Imports System.Text
''' <summary>
''' Dialog state is held in two places. The grids (pMeshCodeOnOff, pMeshCodeOnOff3) and ListBox1
''' describe the current second-order cell only. gLoad_MeshData3 holds every chosen third-order code
''' across all cells. A grid click, a typed code, Save or Set merges the choice into
''' gLoad_MeshData3.
''' </summary>
Public Class frm_SetupMesh3

    'Grib Read Control
    Private clsRapFile As New RapFileControl

    '３次メッシュ範囲 ####9999
    Private pDEF_MESH_TYPEDD2 As Integer = 10
    ''' <summary>
    ''' Appended to ComParam.Get_UserPath() when the form loads, to form pLoad_FilePath3.
    ''' </summary>
    Private pDEF_MESH_FILE As String = "\DATA\PARAMETER_MESH.CSV"

    Private pLoad_FilePath3 As String = "C:\"       'ファイル・パスの作業変数
    ''' <summary>
    ''' Relative to the user folder until the form loads and prefixes it. Button3 and Button4 then
    ''' set it to the last chosen file, or to a folder ending in a backslash while their dialogs
    ''' open.
    ''' </summary>
    Private pMesh_CSV_File3 As String = "\SAMPLE\SAMPLE_MESH_3.CSV"

    ''' <summary>
    ''' Second-order grid, indexed (row, column). The row is 7 minus the first digit of the
    ''' two-digit second-order part, and the column is its second digit. 0 is off, 1 a cell holding
    ''' chosen codes and 2 the current cell; both non-zero values are filled the same red. The ReDim
    ''' in Load makes it 9×9, though only indices 0 to 7 are drawn.
    ''' </summary>
    Private pMeshCodeOnOff(,) As Integer = New Integer(0, 0) {} '2次メッシュOn/Off Code
    ''' <summary>
    ''' Third-order grid, indexed (row, column), with row = 9 minus the first of the code's last two
    ''' digits and column = the second. 0 is off, 1 chosen and 2 newly chosen; Init_Mesh3 draws and
    ''' lists both non-zero values alike, then turns 2 into 1. The ReDim in Load makes it 11×11, and
    ''' drawing reads indices 0 to 9.
    ''' </summary>
    Private pMeshCodeOnOff3(,) As Integer = New Integer(0, 0) {} '3次メッシュOn/Off Code

    ''' <summary>
    ''' Current second-order cell as "####-ab". It is the prefix of every code the third-order grid
    ''' lists, and the cell Init_Mesh2 marks with 2 by way of lblMeshNo2.
    ''' </summary>
    Private pMesh_Now_Code As String = "0000"       'Now Mesh_No
    Private pSave_MeshData3() As String              'gLoad_MeshData3 as it stood on opening, for Button5

    '●描画用補助データ
    Private pDEF_PICBOX_MASU As Integer = 8
    ''' <summary>
    ''' Fraction of PictureBox1 the grid frame fills. The remainder is split evenly as a margin,
    ''' which leaves room for the title and the axis numbers.
    ''' </summary>
    Private pDEF_PICBOX_SCAL As Double = 0.8
    Private pDEF_START_X As Integer = 50
    Private pDEF_START_Y As Integer = 50

    '●オーナー描画用基本データ
    Private wX_Width As Double = 0.0
    ''' <summary>
    ''' Frame geometry of the second-order grid in PictureBox1 pixels. Init_Mesh2 recomputes it on
    ''' each call, and PictureBox1_MouseDown reads it to map a click back to a cell.
    ''' </summary>
    Private wY_Height As Double = 0.0
    Private wX_St As Double = 0.0
    Private wY_St As Double = 0.0
    Private wX_Ed As Double = 0.0
    Private wY_Ed As Double = 0.0

    '●３次メッシュ描画用補助データ
    Private pDEF_PICBOX_MASU3 As Integer = 10
    ''' <summary>
    ''' Same as pDEF_PICBOX_SCAL, applied to PictureBox2.
    ''' </summary>
    Private pDEF_PICBOX_SCAL3 As Double = 0.8
    Private pDEF_START_X3 As Integer = 50
    Private pDEF_START_Y3 As Integer = 50
    ''' <summary>
    ''' Current third-order code as "####-####". Init_Mesh3 copies it into lblMeshNo and txtMeshNo,
    ''' and selects the ListBox1 entry equal to it.
    ''' </summary>
    Private pMesh_Now_Code3 As String = "0000"      'Now Mesh_No

    '●オーナー描画用基本データ
    Private wX_Width3 As Double = 0.0
    ''' <summary>
    ''' Frame geometry of the third-order grid. Init_Mesh3 sets it and PictureBox2_MouseDown reads
    ''' it for hit testing.
    ''' </summary>
    Private wY_Height3 As Double = 0.0
    Private wX_St3 As Double = 0.0
    Private wY_St3 As Double = 0.0
    Private wX_Ed3 As Double = 0.0
    Private wY_Ed3 As Double = 0.0

    ''' <summary>
    ''' === Windowsメッセージの横取り
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '最大化要求を無視する
        If m.Msg = &H112 AndAlso (m.WParam.ToInt32() And &HFFF0) = &HF030 Then
        Else
            ' WM_SYSCOMMAND (&H112) carries the command in WParam, and its low four bits are
            ' masked off before the comparison. SC_MAXIMIZE (&HF030) is dropped by not passing it
            ' on, so the window can't be maximized from its title bar or system menu. Every other
            ' message, minimize and restore included, reaches the base handler.
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' == フォーム：開く
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frm_SetupMesh3_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' gVersion_String is shared with the rest of the program; the suffix names this dialog.
        Me.Text = gVersion_String & " [3次メッシュ指定選択]"

        Me.WindowState = FormWindowState.Normal '通常サイズにする
        ' Turning TopMost on, letting pending messages run and turning it off again brings the
        ' dialog in front of other windows once, without keeping it above them.
        Me.TopMost = True                       '他のウィンドウより手前に移動
        Application.DoEvents()
        Me.TopMost = False                      '手前に表示するのを解除する

        ' StretchImage fits each bitmap to the box. Init_Mesh2 and Init_Mesh3 create bitmaps of
        ' the box's own size, so nothing is scaled unless the box is resized after a draw.
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        pLoad_FilePath3 = ComParam.Get_UserPath() & pDEF_MESH_FILE.Trim
        ' Both paths are made absolute under the user folder once per opening. Button3 and Button4
        ' start their file dialogs from pMesh_CSV_File3.
        pMesh_CSV_File3 = ComParam.Get_UserPath() & pMesh_CSV_File3.Trim

        '● Mesh Init 
        ReDim pMeshCodeOnOff(pDEF_PICBOX_MASU, pDEF_PICBOX_MASU)
        ' Upper bounds 8 and 10 give 9×9 and 11×11 arrays, one row and one column more than the
        ' drawing loops read. Every cell starts at 0.
        ReDim pMeshCodeOnOff3(pDEF_PICBOX_MASU3, pDEF_PICBOX_MASU3)

        ' Default current cell "-70": the first digit 7 gives row 8 - 7 - 1 = 0 and the second
        ' digit 0 gives column 0, the top-left cell, which is why (0,0) is set next.
        pMesh_Now_Code = gDEF_MESH_NAME1.Trim() & "-70"
        pMeshCodeOnOff(0, 0) = 1
        lblMeshNo2.Text = pMesh_Now_Code.Trim

        ' "00" is the bottom-left third-order cell (row 9 - 0 = 9, column 0). It is used until a
        ' listed code of the cell replaces it.
        pMesh_Now_Code3 = pMesh_Now_Code.Trim() & "00"
        lblMeshNo.Text = pMesh_Now_Code3.Trim
        txtMeshNo.Text = ""

        '
        If gLoad_MeshData3 Is Nothing Then
            ' With no codes yet the snapshot is Nothing, and Init_Mesh2 draws the default cell
            ' "-70" marked as current.
            Call Save_Mesh_Data()
            Call Init_Mesh2()
            Call Init_Mesh3(1)
        Else
            Try
                'Mesh_DataをPictureBox上に設定する
                Dim strMesh As String
                Dim strMesh1 As String, strMesh2 As String
                Dim PictureX As Integer, PictureY As Integer

                For i = 0 To gLoad_MeshData3.Length - 1
                    strMesh = gLoad_MeshData3(i).Trim()

                    'Mesh_Check
                    If strMesh.Length < 8 Then
                        ' The scan stops at the first entry that is not 8 ("########") or 9
                        ' ("####-####") characters long, so later entries are not placed on the
                        ' grid. A non-digit makes CInt throw, and the Catch ends the scan the same
                        ' way. The second-order digits of the last entry of this cell pick the
                        ' current cell.
                        Exit For
                    End If
                    If strMesh.Length > 9 Then
                        Exit For
                    End If

                    '#####################################################################
                    strMesh1 = strMesh.Substring(0, 4)
                    ' Only codes of the first-order area gDEF_MESH_NAME1 place a cell. Codes of
                    ' other areas are passed over without ending the scan.
                    If strMesh1.Trim = gDEF_MESH_NAME1.Trim() Then
                        If strMesh.Length = 8 Then
                            ' For "12345678" the second-order part is "56": row 8 - 5 - 1 = 2,
                            ' column 6, and strMesh becomes "1234-56", the form pMesh_Now_Code
                            ' uses.
                            strMesh2 = strMesh.Substring(4, 2)
                            strMesh = strMesh1.Trim() & "-" & strMesh2.Trim

                            PictureX = pDEF_PICBOX_MASU - CInt(strMesh2.Substring(0, 1)) - 1
                            PictureY = CInt(strMesh2.Substring(1, 1))

                            ' A first digit of 8 or 9 gives a negative row, and a second digit of
                            ' 8 or 9 gives a column past 7. Either one ends the scan here.
                            If PictureX < 0 Or PictureX > 7 Or PictureY < 0 Or PictureY > 7 Then

                                Exit For
                            End If

                            ' Init_Mesh2 clears both grids and rebuilds them from gLoad_MeshData3.
                            ' What this scan leaves behind is pMesh_Now_Code, so the cell of the
                            ' last placed entry is the one shown first.
                            pMeshCodeOnOff(PictureX, PictureY) = 1
                            pMesh_Now_Code = strMesh
                            lblMeshNo.Text = pMesh_Now_Code.Trim
                        ElseIf strMesh.Length = 9 Then
                            ' Nine characters: the hyphen at index 4 is skipped, so "1234-5678"
                            ' yields "56" just as the eight-digit form does.
                            strMesh2 = strMesh.Substring(5, 2)
                            strMesh = strMesh1.Trim() & "-" & strMesh2.Trim

                            PictureX = pDEF_PICBOX_MASU - CInt(strMesh2.Substring(0, 1)) - 1
                            PictureY = CInt(strMesh2.Substring(1, 1))

                            If PictureX < 0 Or PictureX > 7 Or PictureY < 0 Or PictureY > 7 Then

                                Exit For
                            End If

                            pMeshCodeOnOff(PictureX, PictureY) = 1
                            pMesh_Now_Code = strMesh
                            lblMeshNo.Text = pMesh_Now_Code.Trim
                        End If
                    End If
                Next

            Catch ex As Exception
            End Try

            ' Snapshot taken before any edit so that Cancel can put it back through
            ' Load_Mesh_Data. The branch above takes it as well.
            Call Save_Mesh_Data()
            ' Pending window messages are processed before both grids are drawn.
            Application.DoEvents()
            ' Order matters. Init_Mesh2 fills pMeshCodeOnOff3 and sets pMesh_Now_Code3 for the
            ' current cell, and Init_Mesh3 then draws and lists them.
            Call Init_Mesh2()
            Call Init_Mesh3(1)

        End If
        '====

    End Sub

    ''' <summary>
    ''' == 2次メッシュの表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init_Mesh2()
        Dim i As Integer, j As Integer
        Dim FONT_H As Font, FONT_S As Font

        ' The frame takes 80% of the box and is centred. For a 300-pixel-wide box, wX_Width = 240,
        ' wX_St = 30 and wX_Ed = 270, which gives eight cells 30 pixels wide.
        wX_Width = PictureBox1.Width * pDEF_PICBOX_SCAL     '外枠（縦横）
        wY_Height = PictureBox1.Height * pDEF_PICBOX_SCAL   '外枠（縦横）

        wX_St = (PictureBox1.Width - wX_Width) * 0.5         '開始位置
        wY_St = (PictureBox1.Height - wY_Height) * 0.5       '開始位置

        wX_Ed = wX_St + wX_Width '終了位置
        wY_Ed = wY_St + wY_Height '終了位置

        Try
            Dim strMesh As String
            Dim strMesh1 As String, strMesh2 As String, strMesh3 As String
            Dim PictureX As Integer, PictureY As Integer
            ' A pen thinner than one pixel draws the thinnest line GDI+ can. The half-transparent
            ' red brush keeps the grid lines visible through filled cells.
            Dim Pen_M As New Pen(Color.Black, 0.1)
            Dim Brush_M As New SolidBrush(Color.FromArgb(128, Color.Red))
            strMesh = ""

            '描画先とするImageオブジェクトを作成する
            Dim canvas As New Bitmap(PictureBox1.Width, PictureBox1.Height)
            'ImageオブジェクトのGraphicsオブジェクトを作成する
            ' The previous drawing is released once the new one is shown.
            Dim oldImg As Image = PictureBox1.Image
            PictureBox1.Image = canvas
            If oldImg IsNot Nothing Then oldImg.Dispose()
            ' Drawing goes into the bitmap the box now holds; PictureBox1.Refresh at the end puts
            ' it on screen.
            Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

            ' The label is set here because the end of the Else branch reads the current cell back
            ' from it.
            lblMeshNo2.Text = pMesh_Now_Code.Trim

            ' Both grids are rebuilt from scratch on every call. Marks a caller set before calling
            ' are replaced by what gLoad_MeshData3 and pMesh_Now_Code give.
            Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length) 'メッシュデータの初期化
            Array.Clear(pMeshCodeOnOff3, 0, pMeshCodeOnOff3.Length) 'メッシュデータの初期化

            'Mesh_DataをPictureBox上に設定する
            If gLoad_MeshData3 Is Nothing Then
                ' With no code list the current cell is reset to "-70" and marked 2, while
                ' pMesh_Now_Code3 keeps its value.
                pMesh_Now_Code = gDEF_MESH_NAME1.Trim() & "-70"
                pMeshCodeOnOff(0, 0) = 2
                lblMeshNo2.Text = pMesh_Now_Code.Trim

                '今回の3次メッシュ・コード
                lblMeshNo.Text = pMesh_Now_Code.Trim() & "00"
            Else
                ' Each non-blank entry is split into its first-order, second-order and third-order
                ' parts. The Else case, reached by any length other than 8 or 9, uses the
                ' eight-digit layout. An entry under eight characters or with a non-digit makes
                ' Substring or CInt throw, and the Catch ends the method with nothing drawn on the
                ' new bitmap.
                For i = 0 To gLoad_MeshData3.Length - 1
                    strMesh = gLoad_MeshData3(i).Trim()

                    If strMesh.Trim <> "" Then

                        If strMesh.Length = 8 Then
                            '2014-1010
                            strMesh1 = strMesh.Substring(0, 4)
                            strMesh2 = strMesh.Substring(4, 2)
                            strMesh3 = strMesh.Substring(6, 2)
                        ElseIf strMesh.Length = 9 Then
                            '2014-10-10
                            strMesh1 = strMesh.Substring(0, 4)
                            strMesh2 = strMesh.Substring(5, 2)
                            strMesh3 = strMesh.Substring(7, 2)
                        Else
                            strMesh1 = strMesh.Substring(0, 4)
                            strMesh2 = strMesh.Substring(4, 2)
                            strMesh3 = strMesh.Substring(6, 2)
                        End If

                        ' A cell is placed only for entries of this first-order area: row 7 -
                        ' first digit, column = second digit, as in Load.
                        If strMesh1.Trim = gDEF_MESH_NAME1.Trim() Then
                            strMesh = strMesh1.Trim() & "-" & strMesh2.Trim
                            PictureX = pDEF_PICBOX_MASU - CInt(strMesh2.Substring(0, 1)) - 1
                            PictureY = CInt(strMesh2.Substring(1, 1))
                            pMeshCodeOnOff(PictureX, PictureY) = 1
                        End If

                        ' strMesh is "####-ab" for entries of this area and the raw entry
                        ' otherwise, so this test catches entries of the current second-order
                        ' cell, and the last match becomes pMesh_Now_Code3. Example: with the
                        ' current cell "1234-56", the entry "1234-5678" marks row 9 - 7 = 2,
                        ' column 8.
                        If strMesh.IndexOf(pMesh_Now_Code.Trim) >= 0 Then
                            strMesh = strMesh1.Trim() & "-" & strMesh2.Trim & strMesh3.Trim

                            PictureX = pDEF_PICBOX_MASU3 - CInt(strMesh3.Substring(0, 1)) - 1
                            PictureY = CInt(strMesh3.Substring(1, 1))
                            pMeshCodeOnOff3(PictureX, PictureY) = 1
                            pMesh_Now_Code3 = strMesh
                        End If
                    End If
                Next

                ' The current cell is read back from lblMeshNo2 and marked 2 after the loop, so it
                ' is filled even when it holds no chosen codes.
                strMesh = lblMeshNo2.Text.Trim()
                strMesh1 = strMesh.Substring(0, 4)
                strMesh2 = strMesh.Substring(5, 2)

                PictureX = pDEF_PICBOX_MASU - CInt(strMesh2.Substring(0, 1)) - 1
                PictureY = CInt(strMesh2.Substring(1, 1))
                pMeshCodeOnOff(PictureX, PictureY) = 2
            End If

            '枠の表示
            g.DrawLine(Pen_M, CInt(wX_St), CInt(wY_St), CInt(wX_Ed), CInt(wY_St))
            g.DrawLine(Pen_M, CInt(wX_Ed), CInt(wY_St), CInt(wX_Ed), CInt(wY_Ed))
            g.DrawLine(Pen_M, CInt(wX_Ed), CInt(wY_Ed), CInt(wX_St), CInt(wY_Ed))
            g.DrawLine(Pen_M, CInt(wX_St), CInt(wY_St), CInt(wX_St), CInt(wY_Ed))

            ' MASU - 1 inner lines split the frame into MASU equal columns; the frame itself
            ' supplies the two outer edges.
            Dim X_WideH As Double = wX_Width / pDEF_PICBOX_MASU
            Dim X_StartH As Double = wX_St
            For i = 0 To (pDEF_PICBOX_MASU - 2)
                X_StartH += X_WideH
                g.DrawLine(Pen_M, CInt(X_StartH), CInt(wY_St), CInt(X_StartH), CInt(wY_Ed))
            Next

            ' Rows are split the same way, from the top edge down.
            Dim Y_HeightH As Double = wY_Height / pDEF_PICBOX_MASU
            Dim Y_StartH As Double = wY_St
            For j = 0 To (pDEF_PICBOX_MASU - 2)
                Y_StartH += Y_HeightH
                g.DrawLine(Pen_M, CInt(wX_St), CInt(Y_StartH), CInt(wX_Ed), CInt(Y_StartH))
            Next

            '文字のフォント・FONTの指定
            FONT_H = New Font("MS UI Gothic", 10, FontStyle.Regular)
            FONT_S = New Font("MS UI Gothic", 10, FontStyle.Italic)

            ' The title sits 15 pixels above the frame, 30 pixels in from its left edge.
            X_StartH = wX_St + 30
            Y_StartH = wY_St - 15
            g.DrawString("2次メッシュ", FONT_H, Brushes.Black, CSng(X_StartH), CSng(Y_StartH))

            '番号の表示
            X_StartH = wX_St + (X_WideH * 0.5) - 7
            ' Column numbers 0 to 7 run left to right below the frame, each placed near the middle
            ' of its column.
            Y_StartH = wY_St + wY_Height + 1
            For i = 0 To (pDEF_PICBOX_MASU - 1)
                g.DrawString(CStr(i).Trim, FONT_S, Brushes.Red, CSng(X_StartH), CSng(Y_StartH))
                X_StartH += X_WideH
            Next

            ' Row numbers run from bottom to top on the left side, because row index 7 - d holds
            ' first digit d, so the bottom row is digit 0.
            X_StartH = wX_St - 13
            Y_StartH = wY_St + wY_Height - (Y_HeightH * 0.5) - 5
            For i = 0 To (pDEF_PICBOX_MASU - 1)
                g.DrawString(CStr(i).Trim, FONT_S, Brushes.Red, CSng(X_StartH), CSng(Y_StartH))
                Y_StartH -= Y_HeightH
            Next

            Dim myRectangleF As New RectangleF

            ' The outer loop walks rows from top to bottom as Y grows, and the inner loop walks
            ' columns left to right; the X bounds are reset at the start of each row.
            Dim X_St As Double = wX_St, Y_St As Double = wY_St
            Dim X_Ed As Double = wX_St + X_WideH, Y_Ed As Double = wY_St + Y_HeightH
            Dim PaintX As Integer, PaintY As Integer
            For PaintX = 0 To (pDEF_PICBOX_MASU - 1)
                X_St = wX_St
                X_Ed = X_St + X_WideH
                For PaintY = 0 To (pDEF_PICBOX_MASU - 1)
                    ' Values 1 and 2 are drawn the same way: a half-transparent fill, then an
                    ' outline over the grid lines.
                    If pMeshCodeOnOff(PaintX, PaintY) = 1 Then
                        '四角を描画する
                        myRectangleF = New RectangleF(CSng(X_St), CSng(Y_St), CSng(X_Ed - X_St), CSng(Y_Ed - Y_St))
                        g.FillRectangle(Brush_M, myRectangleF)

                        ' The cell's code is rebuilt from its indices by inverting the mapping, so
                        ' row 2, column 6 gives "-56".
                        strMesh = gDEF_MESH_NAME1.Trim() & "-" & CStr(pDEF_PICBOX_MASU - PaintX - 1).Trim() & CStr(PaintY).Trim()
                        g.DrawLine(Pen_M, CInt(X_St), CInt(Y_St), CInt(X_Ed), CInt(Y_St))
                        g.DrawLine(Pen_M, CInt(X_Ed), CInt(Y_St), CInt(X_Ed), CInt(Y_Ed))
                        g.DrawLine(Pen_M, CInt(X_St), CInt(Y_Ed), CInt(X_Ed), CInt(Y_Ed))
                        g.DrawLine(Pen_M, CInt(X_St), CInt(Y_St), CInt(X_St), CInt(Y_Ed))

                    ElseIf pMeshCodeOnOff(PaintX, PaintY) = 2 Then
                        '四角を描画する
                        myRectangleF = New RectangleF(CSng(X_St), CSng(Y_St), CSng(X_Ed - X_St), CSng(Y_Ed - Y_St))
                        g.FillRectangle(Brush_M, myRectangleF)

                        strMesh = gDEF_MESH_NAME1.Trim() & "-" & CStr(pDEF_PICBOX_MASU - PaintX - 1).Trim() & CStr(PaintY).Trim()
                        g.DrawLine(Pen_M, CInt(X_St), CInt(Y_St), CInt(X_Ed), CInt(Y_St))
                        g.DrawLine(Pen_M, CInt(X_Ed), CInt(Y_St), CInt(X_Ed), CInt(Y_Ed))
                        g.DrawLine(Pen_M, CInt(X_St), CInt(Y_Ed), CInt(X_Ed), CInt(Y_Ed))
                        g.DrawLine(Pen_M, CInt(X_St), CInt(Y_St), CInt(X_St), CInt(Y_Ed))
                    End If


                    ' Advance one column.
                    X_St += X_WideH
                    X_Ed += X_WideH
                Next

                ' Advance one row.
                Y_St += Y_HeightH
                Y_Ed += Y_HeightH
            Next

            'Graphicsオブジェクトを破棄する
            g.Dispose()
            Pen_M.Dispose()
            Brush_M.Dispose()
            FONT_H.Dispose()
            FONT_S.Dispose()
            ' Refresh repaints the box at once with the new bitmap.
            PictureBox1.Refresh()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' == 3次メッシュの表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init_Mesh3(Optional ByVal aPutList As Integer = 1)
        ' With aPutList = 1, ListBox1 is cleared, refilled from the grid and reselected at
        ' pMesh_Now_Code3. With 0 the grid is only redrawn, and the list and its selection stay as
        ' they are, which ListBox1_Click relies on.
        Dim i As Integer, j As Integer
        Dim FONT_H As Font, FONT_S As Font

        ' Same centred 80% frame as in Init_Mesh2, over PictureBox2 with ten cells per side; a
        ' 300-pixel box gives cells 24 pixels wide.
        wX_Width3 = PictureBox2.Width * pDEF_PICBOX_SCAL3     '外枠（縦横）
        wY_Height3 = PictureBox2.Height * pDEF_PICBOX_SCAL3   '外枠（縦横）
        wX_St3 = (PictureBox2.Width - wX_Width3) * 0.5         '開始位置
        wY_St3 = (PictureBox2.Height - wY_Height3) * 0.5       '開始位置
        wX_Ed3 = wX_St3 + wX_Width3 '終了位置
        wY_Ed3 = wY_St3 + wY_Height3 '終了位置

        Try
            Dim strMesh As String
            '描画先とするImageオブジェクトを作成する
            Dim Pen_M As New Pen(Color.Black, 0.1)
            Dim Brush_M As New SolidBrush(Color.FromArgb(128, Color.Red))
            Dim canvas As New Bitmap(PictureBox2.Width, PictureBox2.Height)
            'ImageオブジェクトのGraphicsオブジェクトを作成する
            ' The previous drawing is released once the new one is shown.
            Dim oldImg As Image = PictureBox2.Image
            PictureBox2.Image = canvas
            If oldImg IsNot Nothing Then oldImg.Dispose()
            Dim g As Graphics = Graphics.FromImage(PictureBox2.Image)
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

            ' The label and the text box show the current third-order code on every redraw, so any
            ' text typed into txtMeshNo but not accepted is replaced.
            lblMeshNo.Text = pMesh_Now_Code3.Trim
            txtMeshNo.Text = pMesh_Now_Code3.Trim

            If aPutList = 1 Then ListBox1.Items.Clear()

            g.DrawLine(Pen_M, CInt(wX_St3), CInt(wY_St3), CInt(wX_Ed3), CInt(wY_St3))
            g.DrawLine(Pen_M, CInt(wX_Ed3), CInt(wY_St3), CInt(wX_Ed3), CInt(wY_Ed3))
            g.DrawLine(Pen_M, CInt(wX_Ed3), CInt(wY_Ed3), CInt(wX_St3), CInt(wY_Ed3))
            g.DrawLine(Pen_M, CInt(wX_St3), CInt(wY_St3), CInt(wX_St3), CInt(wY_Ed3))

            Dim X_WideH As Double = wX_Width3 / pDEF_PICBOX_MASU3
            Dim X_StartH As Double = wX_St3
            For i = 0 To (pDEF_PICBOX_MASU3 - 2)
                X_StartH += X_WideH
                g.DrawLine(Pen_M, CInt(X_StartH), CInt(wY_St3), CInt(X_StartH), CInt(wY_Ed3))
            Next

            Dim Y_HeightH As Double = wY_Height3 / pDEF_PICBOX_MASU3
            Dim Y_StartH As Double = wY_St3
            For j = 0 To (pDEF_PICBOX_MASU3 - 2)
                Y_StartH += Y_HeightH
                g.DrawLine(Pen_M, CInt(wX_St3), CInt(Y_StartH), CInt(wX_Ed3), CInt(Y_StartH))
            Next

            '文字のフォント・FONTの指定
            FONT_H = New Font("MS UI Gothic", 15, FontStyle.Regular)
            FONT_S = New Font("MS UI Gothic", 15, FontStyle.Italic)

            ' Larger fonts than on the second-order grid, with the title and the numbers offset
            ' further to fit.
            X_StartH = wX_St3 + 80
            Y_StartH = wY_St3 - 25
            g.DrawString("3次メッシュ", FONT_H, Brushes.Black, CSng(X_StartH), CSng(Y_StartH))

            '番号の表示
            X_StartH = wX_St3 + (X_WideH * 0.5) - 7
            Y_StartH = wY_St3 + wY_Height3 + 1
            For i = 0 To (pDEF_PICBOX_MASU3 - 1)
                g.DrawString(CStr(i).Trim, FONT_S, Brushes.Red, CSng(X_StartH), CSng(Y_StartH))
                X_StartH += X_WideH
            Next

            ' Row numbers again run from bottom to top, because row index 9 - d holds first digit
            ' d.
            X_StartH = wX_St3 - 20
            Y_StartH = wY_St3 + wY_Height3 - (Y_HeightH * 0.5) - 5
            For i = 0 To (pDEF_PICBOX_MASU3 - 1)
                g.DrawString(CStr(i).Trim, FONT_S, Brushes.Red, CSng(X_StartH), CSng(Y_StartH))
                Y_StartH -= Y_HeightH
            Next

            Dim myRectangleF As New RectangleF

            'Mesh_DataをPictureBox上に設定する
            strMesh = ""
            Dim PictureX As Integer, PictureY As Integer
            '#############################################################################

            Dim newFont As New System.Drawing.Font("Arial", 8)
            Dim X_St3 As Double = wX_St3, Y_St3 As Double = wY_St3
            Dim X_Ed3 As Double = wX_St3 + X_WideH, Y_Ed3 As Double = wY_St3 + Y_HeightH
            Dim addStrMesh As String, addMesh1 As Integer
            For PictureX = 0 To (pDEF_PICBOX_MASU3 - 1)
                X_St3 = wX_St3
                X_Ed3 = X_St3 + X_WideH
                For PictureY = 0 To (pDEF_PICBOX_MASU3 - 1)
                    ' Each cell is captioned with its own two digits. Row 0 reads 9, so the
                    ' top-left cell shows "90" and the bottom-right cell "09".
                    addMesh1 = 9 - PictureX
                    '=============================================================
                    addStrMesh = addMesh1.ToString.Trim() & (PictureY).ToString.Trim()

                    ' The caption sits 5 pixels in from the cell's left edge, at its vertical
                    ' middle.
                    g.DrawString(addStrMesh, newFont, Brushes.Black, CInt(X_St3 + 5), CInt((Y_St3 + Y_Ed3) * 0.5))
                    '=============================================================
                    If pMeshCodeOnOff3(PictureX, PictureY) = 1 Then
                        '四角を描画する
                        myRectangleF = New RectangleF(CSng(X_St3), CSng(Y_St3), CSng(X_Ed3 - X_St3), CSng(Y_Ed3 - Y_St3))
                        g.FillRectangle(Brush_M, myRectangleF)
                        ' The listed code is the current second-order cell plus the cell's two
                        ' digits: "1234-56" with row 2, column 8 gives "1234-5678". The list
                        ' therefore runs from first digit 9 down to 0, with columns ascending
                        ' within each.
                        strMesh = pMesh_Now_Code.Trim & CStr(pDEF_PICBOX_MASU3 - PictureX - 1).Trim & CStr(PictureY).Trim
                        If aPutList = 1 Then ListBox1.Items.Add(strMesh.Trim)

                        g.DrawLine(Pen_M, CInt(X_St3), CInt(Y_St3), CInt(X_Ed3), CInt(Y_St3))
                        g.DrawLine(Pen_M, CInt(X_Ed3), CInt(Y_St3), CInt(X_Ed3), CInt(Y_Ed3))
                        g.DrawLine(Pen_M, CInt(X_St3), CInt(Y_Ed3), CInt(X_Ed3), CInt(Y_Ed3))
                        g.DrawLine(Pen_M, CInt(X_St3), CInt(Y_St3), CInt(X_St3), CInt(Y_Ed3))

                    ElseIf pMeshCodeOnOff3(PictureX, PictureY) = 2 Then
                        '四角を描画する
                        myRectangleF = New RectangleF(CSng(X_St3), CSng(Y_St3), CSng(X_Ed3 - X_St3), CSng(Y_Ed3 - Y_St3))
                        g.FillRectangle(Brush_M, myRectangleF)
                        strMesh = pMesh_Now_Code.Trim & CStr(pDEF_PICBOX_MASU3 - PictureX - 1).Trim & CStr(PictureY).Trim
                        If aPutList = 1 Then ListBox1.Items.Add(strMesh.Trim)

                        ' A new pick (2) becomes an ordinary chosen cell (1) once it has been
                        ' drawn and listed.
                        pMeshCodeOnOff3(PictureX, PictureY) = 1
                        g.DrawLine(Pen_M, CInt(X_St3), CInt(Y_St3), CInt(X_Ed3), CInt(Y_St3))
                        g.DrawLine(Pen_M, CInt(X_Ed3), CInt(Y_St3), CInt(X_Ed3), CInt(Y_Ed3))
                        g.DrawLine(Pen_M, CInt(X_St3), CInt(Y_Ed3), CInt(X_Ed3), CInt(Y_Ed3))
                        g.DrawLine(Pen_M, CInt(X_St3), CInt(Y_St3), CInt(X_St3), CInt(Y_Ed3))
                    End If
                    X_St3 += X_WideH
                    X_Ed3 += X_WideH
                Next

                Y_St3 += Y_HeightH
                Y_Ed3 += Y_HeightH
            Next
            'Graphicsオブジェクトを破棄する
            g.Dispose()
            Pen_M.Dispose()
            Brush_M.Dispose()
            FONT_H.Dispose()
            FONT_S.Dispose()
            newFont.Dispose()
            ' Refresh shows the new bitmap before the list selection is made.
            PictureBox2.Refresh()
            '====
            If aPutList = 1 Then
                ' Selecting the entry equal to pMesh_Now_Code3 brings it into view and copies it
                ' into txtMeshNo. When no entry matches, nothing is selected and txtMeshNo keeps
                ' the code set above.
                For i = 0 To ListBox1.Items.Count - 1
                    If ListBox1.Items(i) = pMesh_Now_Code3.Trim Then
                        ListBox1.SelectedIndex = i
                        txtMeshNo.Text = ListBox1.Items(i).ToString.Trim
                        Exit For
                    End If
                Next
            End If

            ' lblCount counts the current cell's codes and lblCounts every entry of
            ' gLoad_MeshData3. With gLoad_MeshData3 Nothing, the Length call throws into the empty
            ' Catch and lblCounts keeps its old text.
            lblCount.Text = ListBox1.Items.Count.ToString.Trim
            lblCounts.Text = (gLoad_MeshData3.Length).ToString.Trim
        Catch ex As Exception

        End Try
    End Sub

    '2次メッシュをクリックしたときの処理
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Hit test: cell bounds are stepped from the frame origin using the geometry Init_Mesh2
        ' stored, so a click maps to the grid as it was last drawn.
        Dim X As Double = e.X
        Dim Y As Double = e.Y

        Dim X_Wide As Double = wX_Width / pDEF_PICBOX_MASU
        Dim X_St_D As Double = wX_St
        Dim X_Ed_D As Double = X_St_D + X_Wide

        Dim Y_Height As Double = wY_Height / pDEF_PICBOX_MASU
        Dim Y_St_D As Double = wY_St
        Dim Y_Ed_D As Double = Y_St_D + Y_Height

        Try
            Dim M As Integer, N As Integer
            ' M counts rows (Y) and N columns (X), matching the drawing loops.
            For M = 0 To (pDEF_PICBOX_MASU - 1)
                X_St_D = wX_St
                X_Ed_D = X_St_D + X_Wide
                For N = 0 To (pDEF_PICBOX_MASU - 1)
                    'マウスポインタの位置がイメージ内のときの処理
                    ' The far bounds are exclusive, so a point on a shared line hits one cell.
                    If X_St_D <= X And X < X_Ed_D And Y_St_D <= Y And Y < Y_Ed_D Then
                        '
                        Array.Clear(pMeshCodeOnOff3, 0, pMeshCodeOnOff3.Length) '３次メッシュOn/Off Code
                        ' Inverse of the row mapping: row M holds first digit 7 - M, so a click in
                        ' row 2, column 6 selects "-56".
                        pMesh_Now_Code = gDEF_MESH_NAME1.Trim() & "-" & CStr(pDEF_PICBOX_MASU - M - 1).Trim() & CStr(N).Trim()
                        ' Init_Mesh2 clears this mark again and marks the cell 2 from lblMeshNo2.
                        pMeshCodeOnOff(M, N) = 1
                        lblMeshNo2.Text = pMesh_Now_Code.Trim
                        ' The third-order code starts at "00". Init_Mesh2 replaces it with the new
                        ' cell's last listed code when there is one.
                        pMesh_Now_Code3 = pMesh_Now_Code.Trim() & "00"
                        lblMeshNo.Text = pMesh_Now_Code3.Trim
                        ' An empty array rather than Nothing keeps Init_Mesh2 on the branch that
                        ' uses pMesh_Now_Code; with Nothing it would reset the current cell to
                        ' "-70".
                        If gLoad_MeshData3 Is Nothing Then
                            ReDim gLoad_MeshData3(-1)
                        End If
                    End If
                    X_St_D += X_Wide
                    X_Ed_D += X_Wide

                Next
                Y_St_D += Y_Height
                Y_Ed_D += Y_Height
            Next
        Catch ex As Exception
        End Try

        ' Both grids are redrawn after any click, inside the grid or not; a click on no cell
        ' redraws the same state.
        Call Init_Mesh2()
        Call Init_Mesh3(1)
    End Sub

    '3次メッシュをクリックしたときの処理
    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        ' Toggles one third-order cell of the current second-order cell, then folds ListBox1 back
        ' into gLoad_MeshData3.
        Dim X As Double = e.X
        Dim Y As Double = e.Y

        Dim i As Integer, j As Integer, M As Integer
        Dim X_Wide As Double = wX_Width3 / pDEF_PICBOX_MASU3
        Dim X_St_D As Double = wX_St3
        Dim X_Ed_D As Double = X_St_D + X_Wide

        Dim Y_Height As Double = wY_Height3 / pDEF_PICBOX_MASU3
        Dim Y_St_D As Double = wY_St3
        Dim Y_Ed_D As Double = Y_St_D + Y_Height

        Dim strMesh As String
        Try
            Dim N As Integer
            For M = 0 To (pDEF_PICBOX_MASU3 - 1)
                X_St_D = wX_St3
                X_Ed_D = X_St_D + X_Wide
                For N = 0 To (pDEF_PICBOX_MASU3 - 1)
                    'マウスポインタの位置がイメージ内のときの処理
                    ' The far bounds are exclusive, so a point on a shared line toggles one cell.
                    If X_St_D <= X And X < X_Ed_D And Y_St_D <= Y And Y < Y_Ed_D Then
                        '
                        pMesh_Now_Code3 = pMesh_Now_Code.Trim() & CStr(pDEF_PICBOX_MASU3 - M - 1).Trim() & CStr(N).Trim()
                        ' An off cell becomes 2, a new pick. A cell at 1 or 2 becomes off, and the
                        ' first equal entry of gLoad_MeshData3 is blanked in place, to be dropped
                        ' by the compaction below.
                        If pMeshCodeOnOff3(M, N) = 0 Then
                            pMeshCodeOnOff3(M, N) = 2
                        Else
                            pMeshCodeOnOff3(M, N) = 0

                            For i = 0 To gLoad_MeshData3.Length - 1
                                If gLoad_MeshData3(i).Trim() = pMesh_Now_Code3.Trim Then
                                    gLoad_MeshData3(i) = ""
                                    Exit For
                                End If

                            Next
                        End If
                        lblMeshNo.Text = pMesh_Now_Code3.Trim
                        '
                    End If
                    X_St_D += X_Wide
                    X_Ed_D += X_Wide

                Next
                Y_St_D += Y_Height
                Y_Ed_D += Y_Height
            Next

            ' Init_Mesh3 rebuilds ListBox1 from the grid, so the list now holds the new pick and
            ' no longer holds the removed cell. If it throws, Exit Sub below skips the merge.
            Call Init_Mesh3(1)
        Catch ex As Exception
            Exit Sub
        End Try
        ''================================================================
        Dim wMesh3Cnt As Integer
        ' Merge buffer with a fixed upper bound; an index past that bound throws into the
        ' surrounding Catch.
        Dim pMesh3_xArray(8601600) As String
        wMesh3Cnt = 0
        Try
            '3次メッシュ文字列をArrayに格納して後でListBoxで更新する。
            For i = 0 To gLoad_MeshData3.Length - 1
                ' Step 1 keeps every non-blank entry in its order, which drops the entry blanked
                ' above.
                strMesh = gLoad_MeshData3(i).Trim()

                If strMesh.Trim <> "" Then
                    pMesh3_xArray(wMesh3Cnt) = strMesh.Trim
                    wMesh3Cnt = wMesh3Cnt + 1

                End If

            Next
        Catch ex As Exception
        End Try

        Try
            Dim strMesh1 As String
            Dim wResult As Integer, strMesh31 As String
            ' Step 2 appends list entries that are not yet in gLoad_MeshData3, that is, the new
            ' pick. Example: {"1234-5600"} with the list {"1234-5678", "1234-5600"} gives
            ' {"1234-5600", "1234-5678"}.
            For i = 0 To ListBox1.Items.Count - 1
                strMesh1 = ListBox1.Items(i).Trim()
                wResult = 0
                If gLoad_MeshData3 Is Nothing = False Then

                    For j = 0 To gLoad_MeshData3.Length - 1
                        strMesh31 = gLoad_MeshData3(j).Trim()
                        If strMesh1.Trim = strMesh31.Trim Then
                            wResult = 1
                            Exit For
                        End If
                    Next
                End If

                If wResult = 0 Then
                    pMesh3_xArray(wMesh3Cnt) = strMesh1.Trim
                    wMesh3Cnt = wMesh3Cnt + 1

                End If

            Next

            '
            ReDim gLoad_MeshData3(wMesh3Cnt - 1)
            ' When nothing is left, the ReDim to -1 above gives an empty array rather than
            ' Nothing, so later Length calls still work.
            For i = 0 To wMesh3Cnt - 1
                gLoad_MeshData3(i) = pMesh3_xArray(i)
            Next

            ' The large buffer is replaced by a one-slot array, so it is no longer referenced.
            ReDim pMesh3_xArray(0)
            '
            lblCount.Text = CStr(ListBox1.Items.Count).Trim
            lblCounts.Text = CStr(gLoad_MeshData3.Length).Trim
        Catch ex As Exception
            MessageBox.Show("メッシュ表示に失敗しました。", "メッシュ表示確認", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' Mesh Code手動設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim i As Integer
        ' Accepts "########" or "####-####" only for the current second-order cell. Pressing Enter
        ' in txtMeshNo also comes here.
        Dim strMesh As String = txtMeshNo.Text.Trim()

        ' Lengths outside 8 to 9 are rejected. The message shows the format matching whether a
        ' hyphen was typed, and the text is selected for retyping.
        If strMesh.Length < 8 Then
            If strMesh.IndexOf("-") < 0 Then
                MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If

            txtMeshNo.Focus()
            txtMeshNo.SelectAll()

        ElseIf strMesh.Length > 9 Then
            If strMesh.IndexOf("-") < 0 Then
                MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If

            txtMeshNo.Focus()
            txtMeshNo.SelectAll()

        Else
            Try
                'Mesh_Check 
                Dim strMesh1 As String, strMesh2 As String, strMesh3 As String
                Dim PictureX As Integer, PictureY As Integer, Flg As Integer

                ' "12345678" splits into "1234", "56" and "78".
                If strMesh.Length = 8 Then
                    '2014-1010
                    strMesh1 = strMesh.Substring(0, 4)
                    strMesh2 = strMesh.Substring(4, 2)
                    strMesh3 = strMesh.Substring(6, 2)

                    Flg = 0
                    ' The first four digits must appear in gDEF_Mesh1Code, and the first-order and
                    ' second-order parts must equal pMesh_Now_Code. Either failure rejects the
                    ' entry, so codes of other cells can't be added from here.
                    For i = 0 To gDEF_Mesh1Code.Length - 1
                        If strMesh1.Trim = gDEF_Mesh1Code(i).Trim Then
                            Flg = 1
                            Exit For
                        End If
                    Next
                    If strMesh1.Trim & "-" & strMesh2.Trim <> pMesh_Now_Code.Trim Then Flg = 0
                    If Flg = 0 Then
                        If strMesh.IndexOf("-") < 0 Then
                            MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                        txtMeshNo.Focus()
                        txtMeshNo.SelectAll()

                        Exit Sub
                    End If

                    ' Normalised to "1234-5678", the form stored in gLoad_MeshData3 and shown in
                    ' ListBox1, so the duplicate check below matches whichever form was typed.
                    strMesh = strMesh1.Trim() & "-" & strMesh2.Trim() & strMesh3.Trim

                    ' The last two digits pick the cell, and Init_Mesh3 lists it under the current
                    ' pMesh_Now_Code, so the typed code must belong to that second-order cell. A
                    ' non-digit makes CInt throw, and the Catch drops the input without a
                    ' message.
                    PictureX = pDEF_PICBOX_MASU3 - CInt(strMesh3.Substring(0, 1)) - 1
                    PictureY = CInt(strMesh3.Substring(1, 1))

                    ' Rows and columns 0 to 9 cover all ten digits.
                    If PictureX < 0 Or PictureX > 9 Or PictureY < 0 Or PictureY > 9 Then

                        If strMesh.IndexOf("-") < 0 Then
                            MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If

                        txtMeshNo.Focus()
                        txtMeshNo.SelectAll()

                        Exit Sub
                    End If

                    ' Eight-digit input marks 1 and nine-character input marks 2; Init_Mesh3 draws
                    ' and lists both alike.
                    pMeshCodeOnOff3(PictureX, PictureY) = 1
                    pMesh_Now_Code3 = strMesh
                    lblMeshNo.Text = pMesh_Now_Code3.Trim

                ElseIf strMesh.Length = 9 Then
                    '2014-10-10
                    strMesh1 = strMesh.Substring(0, 4)
                    ' For "1234-5678" the hyphen at index 4 is skipped, giving "1234", "56" and
                    ' "78".
                    strMesh2 = strMesh.Substring(5, 2)
                    strMesh3 = strMesh.Substring(7, 2)

                    Flg = 0
                    For i = 0 To gDEF_Mesh1Code.Length - 1
                        If strMesh1.Trim = gDEF_Mesh1Code(i).Trim Then
                            Flg = 1
                            Exit For
                        End If
                    Next
                    If strMesh1.Trim & "-" & strMesh2.Trim <> pMesh_Now_Code.Trim Then Flg = 0
                    If Flg = 0 Then
                        If strMesh.IndexOf("-") < 0 Then
                            MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If

                        txtMeshNo.Focus()
                        txtMeshNo.SelectAll()

                        Exit Sub
                    End If

                    strMesh = strMesh1.Trim() & "-" & strMesh2.Trim() & strMesh3.Trim

                    PictureX = pDEF_PICBOX_MASU3 - CInt(strMesh3.Substring(0, 1)) - 1
                    PictureY = CInt(strMesh3.Substring(1, 1))

                    If PictureX < 0 Or PictureX > 9 Or PictureY < 0 Or PictureY > 9 Then

                        If strMesh.IndexOf("-") < 0 Then
                            MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If

                        txtMeshNo.Focus()
                        txtMeshNo.SelectAll()

                        Exit Sub
                    End If

                    pMeshCodeOnOff3(PictureX, PictureY) = 2
                    pMesh_Now_Code3 = strMesh
                    lblMeshNo.Text = pMesh_Now_Code3.Trim

                End If
                ' The typed code joins gLoad_MeshData3 at once, as a grid click's does, so a change
                ' of second-order cell keeps it.
                If gLoad_MeshData3 Is Nothing Then ReDim gLoad_MeshData3(-1)
                ' The code is appended only when absent. Concat with ToArray builds a new array,
                ' so the array held in pSave_MeshData3 is not changed.
                If Array.IndexOf(gLoad_MeshData3, pMesh_Now_Code3.Trim) < 0 Then gLoad_MeshData3 = gLoad_MeshData3.Concat({pMesh_Now_Code3.Trim}).ToArray()
                ' Redraws and relists the grid; the typed code, now pMesh_Now_Code3, becomes the
                ' selected entry.
                Call Init_Mesh3(1)

            Catch ex As Exception
            End Try
        End If
    End Sub

    '3次設定クリア
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Clears the chosen third-order codes of the current second-order cell only; codes of
        ' other cells in gLoad_MeshData3 stay.
        Array.Clear(pMeshCodeOnOff3, 0, pMeshCodeOnOff3.Length) '３次メッシュOn/Off Code
        lblMeshNo.Text = "----"
        txtMeshNo.Text = ""

        ' pMesh_Now_Code is reloaded from lblMeshNo2, which Init_Mesh2 keeps equal to it.
        pMesh_Now_Code = lblMeshNo2.Text.Trim()
        '================================================================
        Dim i As Integer, j As Integer
        Dim wMesh3Cnt As Integer
        Dim strMesh1 As String, strMesh3 As String
        '================================================================
        Try
            wMesh3Cnt = 0
            Dim pMesh33_xArray(8601600) As String
            ' ListBox1 still holds the current cell's codes at this point, and each one is blanked
            ' in gLoad_MeshData3 at its first match.
            For i = 0 To ListBox1.Items.Count - 1
                strMesh1 = ListBox1.Items(i).Trim()
                If gLoad_MeshData3 Is Nothing = False Then

                    For j = 0 To gLoad_MeshData3.Length - 1
                        strMesh3 = gLoad_MeshData3(j).Trim()
                        If strMesh1.Trim = strMesh3.Trim Then
                            gLoad_MeshData3(j) = ""
                            Exit For
                        End If

                    Next
                End If

            Next

            Try
                ' Compaction drops the blanks. With gLoad_MeshData3 Nothing the Length call
                ' throws, the count stays 0, and the ReDim below leaves an empty array.
                wMesh3Cnt = 0
                For i = 0 To gLoad_MeshData3.Length - 1
                    strMesh1 = gLoad_MeshData3(i).Trim()
                    If strMesh1.Trim <> "" Then
                        pMesh33_xArray(wMesh3Cnt) = strMesh1.Trim
                        wMesh3Cnt = wMesh3Cnt + 1
                    End If

                Next
            Catch ex As Exception
            End Try
            '
            ReDim gLoad_MeshData3(wMesh3Cnt - 1)
            For i = 0 To wMesh3Cnt - 1
                gLoad_MeshData3(i) = pMesh33_xArray(i)
            Next
            ReDim pMesh33_xArray(0)
        Catch ex As Exception
            MessageBox.Show("抽出3次メッシュの保存に失敗しました。", "抽出メッシュ・データの保存", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

        ' pMeshCodeOnOff3 is all zero, so the redraw empties both the grid and ListBox1.
        Call Init_Mesh3(1)
    End Sub

    ''' <summary>
    ''' *** Load CSV File Mesh Data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        '■CSVファイルからデータを読み込み、配列に格納する
        If File.Exists(pMesh_CSV_File3) Then
            ' The dialog opens in the folder of the last file if that file still exists, and on
            ' the desktop otherwise.
            pMesh_CSV_File3 = ComParam.Get_Directory_Name(pMesh_CSV_File3) & "\"
        Else
            pMesh_CSV_File3 = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\"
        End If

        Dim Dlg As New OpenFileDialog()
        Dlg.FileName = ComParam.Get_File_Name(pMesh_CSV_File3)
        Dlg.InitialDirectory = ComParam.Get_Directory_Name(pMesh_CSV_File3)
        Dlg.Filter =
            "CSVファイル(*.CSV;*.csv)|*.CSV;*.csv|すべてのファイル(*.*)|*.*"
        Dlg.FilterIndex = 1
        Dlg.Title = "3次メッシュ抽出(CSV)開くファイルを選択してください"
        Dlg.RestoreDirectory = True
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True

        ' Cancelling the dialog leaves the codes and grids as they were.
        If Dlg.ShowDialog() = DialogResult.OK Then
            pMesh_CSV_File3 = Dlg.FileName
        Else
            Exit Sub
        End If
        '
        Dim message As String
        Application.DoEvents()
        Try
            ' The file's codes are marked on a grid of their own, a digit check only; the grids
            ' shown are rebuilt from gLoad_MeshData3 once the load has passed.
            Dim wOnOff3(pDEF_PICBOX_MASU3, pDEF_PICBOX_MASU3) As Integer

            'Grid_DataをPictureBox上に設定する
            ' gLoad_MeshData3 is replaced only after every line has passed, so a rejected line
            ' leaves it as it was.
            Dim wLoad_Data() As String = File.ReadAllLines(pMesh_CSV_File3, Encoding.GetEncoding(932))

            Dim i As Integer
            Dim Mesh1 As Integer, Mesh2 As Integer
            Dim strMesh As String, strMesh1 As String, strMesh2 As String, strMesh3 As String
            ' Each line must trim to 8 or 9 characters. The first line that doesn't ends the load
            ' with a message, and an empty line counts as too short.
            For i = 0 To wLoad_Data.Length - 1
                strMesh = wLoad_Data(i).Trim()

                'Mesh_Check
                If strMesh.Length < 8 Then
                    MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Exit Sub
                ElseIf strMesh.Length > 9 Then
                    MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Exit Sub
                Else
                    '#####################################################################
                    strMesh1 = strMesh.Substring(0, 4)
                    '=========================================================
                    If strMesh.Length = 8 Then
                        '2014-1010
                        strMesh1 = strMesh.Substring(0, 4)
                        ' Eight-digit lines are rewritten as "####-####" in wLoad_Data, so the
                        ' stored list uses the form the rest of the dialog compares against.
                        strMesh2 = strMesh.Substring(4, 2)
                        strMesh3 = strMesh.Substring(6, 2)

                        strMesh = strMesh1.Trim & "-" & strMesh2.Trim & strMesh3.Trim
                        wLoad_Data(i) = strMesh.Trim
                    ElseIf strMesh.Length = 9 Then
                        '2014-10-10
                        strMesh1 = strMesh.Substring(0, 4)
                        ' Nine-character lines stay in wLoad_Data as read; only their parts are
                        ' taken here.
                        strMesh2 = strMesh.Substring(5, 2)
                        strMesh3 = strMesh.Substring(7, 2)

                        strMesh = strMesh1.Trim & "-" & strMesh2.Trim & strMesh3.Trim
                    Else
                        strMesh1 = strMesh.Substring(0, 4)
                        strMesh2 = strMesh.Substring(4, 2)
                        strMesh3 = strMesh.Substring(6, 2)

                        strMesh = strMesh1.Trim & "-" & strMesh2.Trim & strMesh3.Trim
                        wLoad_Data(i) = strMesh.Trim
                    End If

                    ' Init_Mesh2 below rebuilds both grids from gLoad_MeshData3, so these marks
                    ' only serve as a digit check. pMesh_Now_Code3 ends as the last matching code.
                    If strMesh1.Trim = gDEF_MESH_NAME1.Trim() Then
                        Mesh1 = pDEF_PICBOX_MASU3 - CInt(strMesh3.Substring(0, 1)) - 1
                        Mesh2 = CInt(strMesh3.Substring(1, 1))

                        ' A rejection here also ends the load without touching gLoad_MeshData3.
                        If Mesh1 < 0 Or Mesh1 > 9 Or Mesh2 < 0 Or Mesh2 > 9 Then
                            MessageBox.Show("正しく3次メッシュ番号(########)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Exit Sub
                        End If

                        wOnOff3(Mesh1, Mesh2) = 1
                        pMesh_Now_Code3 = strMesh
                        lblMeshNo.Text = pMesh_Now_Code3.Trim
                    End If
                End If

            Next

            ' The whole file replaces the previous list, codes of other first-order areas
            ' included, and is not checked for duplicates.
            gLoad_MeshData3 = wLoad_Data
            gDEF_MESH_TYPE = 3
            '
            Call Init_Mesh2()
            Call Init_Mesh3(1)

            message = "3次メッシュ・ファイル(CSV)の読み込みを完了しました。" & vbCrLf & vbCrLf & vbCrLf & _
                      "本画面は指定3次メッシュ番号のデータのみ表示されます。"
            MessageBox.Show(message, "抽出メッシュ・データの読み込み", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Reached when the file can't be read or a code of this area has a non-digit in its
            ' last two places; gLoad_MeshData3 is unchanged then.
            MessageBox.Show("3次メッシュ・ファイル(CSV)が正しく読み込めませんでした。", "抽出メッシュ・データの読み込み", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' *** Save CSV File Mesh Data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If File.Exists(pMesh_CSV_File3) Then
            pMesh_CSV_File3 = ComParam.Get_Directory_Name(pMesh_CSV_File3) & "\"
        Else
            pMesh_CSV_File3 = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\"
        End If

        Dim Dlg As New SaveFileDialog()
        Dlg.FileName = ComParam.Get_File_Name(pMesh_CSV_File3)
        Dlg.InitialDirectory = ComParam.Get_Directory_Name(pMesh_CSV_File3)
        Dlg.Filter =
            "CSVファイル(*.CSV;*.csv)|*.CSV;*.csv|すべてのファイル(*.*)|*.*"
        Dlg.FilterIndex = 1
        Dlg.Title = "抽出3次メッシュ設定の保存先のファイルを選択してください"
        Dlg.RestoreDirectory = True
        ' OverwritePrompt asks before an existing file is replaced, and the writer below truncates
        ' it because its append argument is False.
        Dlg.OverwritePrompt = True
        Dlg.CheckPathExists = True

        If Dlg.ShowDialog() = DialogResult.OK Then
            pMesh_CSV_File3 = Dlg.FileName.Trim
        Else
            Exit Sub
        End If

        '■保存フォルダを作る。
        Dim strMesh_Sw As StreamWriter
        Try
            Dim tmpDirectory As String
            ' Missing folders are created before the writer opens. If opening fails, the method
            ' ends here with nothing written and gLoad_MeshData3 unchanged.
            tmpDirectory = ComParam.Get_Directory_Name(pMesh_CSV_File3)
            If System.IO.Directory.Exists(tmpDirectory) = False Then
                Call IO.Directory.CreateDirectory(tmpDirectory)
                Application.DoEvents()
            End If

            ' Code page 932 (Shift_JIS), the same encoding Button3 reads with.
            strMesh_Sw = New StreamWriter(pMesh_CSV_File3, False, System.Text.Encoding.GetEncoding(932))
        Catch ex As Exception
            MessageBox.Show("抽出3次メッシュの保に失敗しました。", "抽出メッシュ・データの保存", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try

        Dim tmpLineData As String
        Dim i As Integer, MeshCount As Integer = 0
        Dim strMesh3Array(8601600) As String
        MeshCount = 0

        Try

            ' Same merge as in PictureBox2_MouseDown, non-blank entries first and then list codes
            ' not yet present, so picks not yet merged are saved as well.
            For i = 0 To gLoad_MeshData3.Length - 1
                tmpLineData = gLoad_MeshData3(i).Trim()
                'データを入れる
                If tmpLineData.Trim <> "" Then
                    strMesh3Array(MeshCount) = tmpLineData.Trim
                    MeshCount = MeshCount + 1
                End If
            Next
        Catch ex As Exception

        End Try

        Try
            Dim strMesh31 As String
            Dim wResult As Integer, strMesh32 As String
            For i = 0 To ListBox1.Items.Count - 1
                strMesh31 = ListBox1.Items(i).Trim()
                wResult = 0
                If gLoad_MeshData3 Is Nothing = False Then
                    For j = 0 To gLoad_MeshData3.Length - 1
                        strMesh32 = gLoad_MeshData3(j).Trim()
                        If strMesh31.Trim = strMesh32.Trim Then
                            wResult = 1
                            Exit For
                        End If
                    Next
                End If

                If wResult = 0 Then
                    strMesh3Array(MeshCount) = strMesh31.Trim
                    MeshCount = MeshCount + 1
                End If
            Next

            '
            ReDim gLoad_MeshData3(MeshCount - 1)
            ' The merged list replaces gLoad_MeshData3 and is written one code per line without
            ' hyphens. "1234-5678" is written as "12345678", which Button3 reads back as an
            ' eight-digit line.
            For i = 0 To MeshCount - 1
                gLoad_MeshData3(i) = strMesh3Array(i).Trim
                tmpLineData = gLoad_MeshData3(i).Trim() 'No. 区切り
                tmpLineData = tmpLineData.Replace("-", "")
                strMesh_Sw.WriteLine(tmpLineData.Trim) 'CSV出力
            Next
            ReDim strMesh3Array(0)
            ' The writer is closed only after every line is written; an exception before that is
            ' caught below, where it is closed.
            strMesh_Sw.Close()
            strMesh_Sw = Nothing

            gDEF_MESH_TYPE = 3
            '
        Catch ex As Exception
            MessageBox.Show("抽出3次メッシュの保存に失敗しました。", "抽出メッシュ・データの保存", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' The file is released; a second failure while closing is ignored.
            Try
                If strMesh_Sw IsNot Nothing Then strMesh_Sw.Close()
            Catch exx As Exception
            End Try
        End Try
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Set before any work. Close runs even after the Catch shows its message, so a failure
        ' still leaves the flag True.
        gOk_CancelFlag = True
        '
        Dim wMesh3Cnt As Integer
        Dim pMesh3_xArray(8601600) As String
        Dim strMesh As String, strMesh1 As String, strMesh2 As String, strMesh3 As String
        wMesh3Cnt = 0
        Try
            ' Same merge of gLoad_MeshData3 and ListBox1 as in PictureBox2_MouseDown.
            For i = 0 To gLoad_MeshData3.Length - 1
                strMesh = gLoad_MeshData3(i).Trim()
                If strMesh.Trim <> "" Then
                    pMesh3_xArray(wMesh3Cnt) = strMesh.Trim
                    wMesh3Cnt = wMesh3Cnt + 1

                End If
            Next
        Catch ex As Exception

        End Try

        Try
            Dim wResult As Integer
            For i = 0 To ListBox1.Items.Count - 1
                strMesh1 = ListBox1.Items(i).Trim()
                wResult = 0
                If gLoad_MeshData3 Is Nothing = False Then

                    For j = 0 To gLoad_MeshData3.Length - 1
                        strMesh2 = gLoad_MeshData3(j).Trim()
                        If strMesh1.Trim = strMesh2.Trim Then
                            wResult = 1
                            Exit For
                        End If
                    Next
                End If

                If wResult = 0 Then
                    pMesh3_xArray(wMesh3Cnt) = strMesh1.Trim
                    wMesh3Cnt = wMesh3Cnt + 1

                End If
            Next

            '
            ReDim gLoad_MeshData3(wMesh3Cnt - 1)
            For i = 0 To wMesh3Cnt - 1
                gLoad_MeshData3(i) = pMesh3_xArray(i).Trim
            Next

            '================================================================
            '1次メッシュ番号の一覧を作る
            pMesh3_xArray = New String(8601600) {}
            ' gLoad_MeshData1 receives each distinct first four characters, in first-seen order.
            ' An entry shorter than four characters makes Substring throw into the Catch.
            wMesh3Cnt = 0
            For i = 0 To gLoad_MeshData3.Length - 1
                strMesh = gLoad_MeshData3(i).Trim()
                strMesh1 = strMesh.Substring(0, 4)
                wResult = 0

                For j = 0 To wMesh3Cnt - 1
                    If strMesh1.Trim = pMesh3_xArray(j) Then
                        wResult = 1
                        Exit For
                    End If
                Next

                If wResult = 0 Then
                    pMesh3_xArray(wMesh3Cnt) = strMesh1.Trim
                    wMesh3Cnt = wMesh3Cnt + 1
                End If

            Next

            ReDim gLoad_MeshData1(wMesh3Cnt - 1)
            For i = 0 To wMesh3Cnt - 1
                gLoad_MeshData1(i) = pMesh3_xArray(i).Trim
            Next
            '================================================================
            '2次メッシュ番号の一覧を作る
            pMesh3_xArray = New String(8601600) {}
            wMesh3Cnt = 0
            For i = 0 To gLoad_MeshData3.Length - 1
                strMesh = gLoad_MeshData3(i).Trim()

                ' Hyphens are removed so both code forms yield "####" and "ab", and each "####-ab"
                ' is kept once in first-seen order. Example: {"1234-5600", "1234-5611",
                ' "1234-6700"} gives gLoad_MeshData1 {"1234"} and gLoad_MeshData2 {"1234-56",
                ' "1234-67"}.
                strMesh = strMesh.Replace("-", "")
                strMesh1 = strMesh.Substring(0, 4)
                strMesh2 = strMesh.Substring(4, 2)
                strMesh3 = strMesh1.Trim() & "-" & strMesh2.Trim
                wResult = 0

                For j = 0 To wMesh3Cnt - 1
                    If strMesh3.Trim = pMesh3_xArray(j) Then
                        wResult = 1
                        Exit For
                    End If
                Next

                If wResult = 0 Then
                    pMesh3_xArray(wMesh3Cnt) = strMesh3.Trim
                    wMesh3Cnt = wMesh3Cnt + 1
                End If

            Next
            ' An empty code list gives empty gLoad_MeshData1 and gLoad_MeshData2 through the ReDim
            ' to -1.
            ReDim gLoad_MeshData2(wMesh3Cnt - 1)
            For i = 0 To wMesh3Cnt - 1
                gLoad_MeshData2(i) = pMesh3_xArray(i).Trim
            Next
            ReDim pMesh3_xArray(0)
        Catch ex As Exception
            MessageBox.Show("抽出3次メッシュの設定に失敗しました。", "抽出メッシュ設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

        Close()
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' gLoad_MeshData3 is restored from the copy taken on opening, undoing every merge and file
        ' load since. A file already written by Button4 stays as it is.
        gOk_CancelFlag = False

        ' The grids are cleared but not redrawn, because the form closes right after.
        Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length) 'メッシュデータの初期化
        Array.Clear(pMeshCodeOnOff3, 0, pMeshCodeOnOff3.Length) 'メッシュデータの初期化

        Application.DoEvents()
        Call Load_Mesh_Data()

        Close()
    End Sub

    ''' <summary>
    ''' 3次メッシュをクリックした処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_Click(sender As System.Object, e As System.EventArgs) Handles ListBox1.Click
        Try
            ' List entries are always "####-####" as built by Init_Mesh3, so the fixed offsets 0,
            ' 5 and 7 hold.
            If ListBox1.SelectedItems.Count > 0 Then
                '選択された項目のテキストを表示する
                Dim strMesh As String = ListBox1.SelectedItems(0).ToString.Trim
                '#####################################################################
                Dim strMesh1 As String = strMesh.Substring(0, 4)
                Dim strMesh2 As String = strMesh.Substring(5, 2)
                Dim strMesh3 As String = strMesh.Substring(7, 2)

                strMesh = strMesh1.Trim() & "-" & strMesh2.Trim & strMesh3.Trim

                ' "1234-5678" gives row 9 - 7 = 2, column 8.
                Dim PictureX As Integer = pDEF_PICBOX_MASU3 - CInt(strMesh3.Substring(0, 1)) - 1
                Dim PictureY As Integer = CInt(strMesh3.Substring(1, 1))

                If PictureX < 0 Or PictureX > 9 Or PictureY < 0 Or PictureY > 9 Then
                    MessageBox.Show("正しく3次メッシュ番号(####-####)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Exit Sub
                End If

                ' The entry's cell is marked 2 and becomes current. Init_Mesh3(0) then redraws
                ' without rebuilding the list, so the clicked selection stays.
                pMeshCodeOnOff3(PictureX, PictureY) = 2
                pMesh_Now_Code3 = strMesh
                lblMeshNo.Text = pMesh_Now_Code3.Trim
                Call Init_Mesh3(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Removes every code of the first-order area gDEF_MESH_NAME1, all of its second-order
        ' cells together, and keeps codes of other areas.
        Dim zMeshNoArray(8601600) As String
        Dim zResult As Integer = 0

        Dim strMesh3 As String, strMesh1 As String

        Try
            For i = 0 To gLoad_MeshData3.Length - 1
                strMesh3 = gLoad_MeshData3(i).Trim()

                If strMesh3.Trim <> "" Then
                    '####-9999
                    '####-9999-99

                    strMesh1 = strMesh3.Substring(0, 4)
                    If strMesh1.Trim = gDEF_MESH_NAME1.Trim() Then
                        gLoad_MeshData3(i) = ""
                    End If

                End If
            Next


            ' Compacts the remaining non-blank entries into the buffer.
            For i = 0 To gLoad_MeshData3.Length - 1
                strMesh3 = gLoad_MeshData3(i).Trim()

                If strMesh3.Trim <> "" Then
                    zMeshNoArray(zResult) = strMesh3.Trim
                    zResult = zResult + 1
                End If
            Next

        Catch ex As Exception
        End Try

        Try
            ' With no codes left, the ReDim to -1 gives an empty array. If gLoad_MeshData3 was
            ' Nothing, the first loop throws, zResult stays 0, and the result is the same.
            ReDim gLoad_MeshData3(zResult - 1)
            For i = 0 To zResult - 1
                gLoad_MeshData3(i) = zMeshNoArray(i).Trim
            Next
            ReDim zMeshNoArray(0)
            '
            Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length) 'メッシュデータの初期化
            Array.Clear(pMeshCodeOnOff3, 0, pMeshCodeOnOff3.Length) 'メッシュデータの初期化

            ' The list is emptied first. Init_Mesh2 then redraws with only the current cell
            ' marked, and Init_Mesh3 draws an empty third-order grid.
            ListBox1.Items.Clear()
            Call Init_Mesh2()
            Call Init_Mesh3(1)
        Catch ex As Exception
            MessageBox.Show("抽出3次メッシュのクリアに失敗しました。", "抽出メッシュクリア", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try


    End Sub

    Private Sub txtMeshNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMeshNo.KeyPress
        ' Enter runs the same check and add as Button6; e.Handled is left False.
        If e.KeyChar = ChrW(Keys.Enter) Then Button6_Click(sender, e)
    End Sub

    ''' <summary>
    ''' ### Save Mesh_Data ###
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Save_Mesh_Data()
        ' A copy kept in the form, Nothing included. Grid clicks blank entries of
        ' gLoad_MeshData3 in place, so the array itself is copied.
        pSave_MeshData3 = gLoad_MeshData3?.Clone()
    End Sub

    ''' <summary>
    ''' ### Load Mesh_Data ###
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Load_Mesh_Data()
        ' Replaces gLoad_MeshData3 with the snapshot.
        gLoad_MeshData3 = pSave_MeshData3
    End Sub

End Class
