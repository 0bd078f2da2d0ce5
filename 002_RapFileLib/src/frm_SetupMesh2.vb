' Runs a dialog for choosing secondary mesh cells inside the primary mesh gDEF_MESH_NAME1 on an 8
' by 8 grid drawn into PictureBox1. Cell states live in pMeshCodeOnOff. Mouse clicks, typed codes,
' list clicks and CSV loads set them, and Init_Mesh2 redraws the grid from them and rebuilds
' ListBox1 with the selected codes. Entries of other primary meshes in gLoad_MeshData2 are kept
' aside, and are only counted, saved or carried over. On opening, the global mesh arrays are
' snapshotted. Button2 then writes the result back into gLoad_MeshData2, gLoad_MeshData1 and
' gLoad_MeshData3, while Button5 restores the snapshot.
Option Explicit On

Imports System.IO
Imports System.Text
Imports T4000U.clsComParameter
Imports T4000U.clsLangEncoding
Imports RapFileLib.RapFileControl
Imports RapFileLib.clsRapControl_GPV
Imports RapFileLib.clsRap_Records

Public Class frm_SetupMesh2
    Private clsRapFile As New RapFileControl
    Private pDEF_MESH_FILE As String = "\DATA\PARAMETER_MESH.CSV"
    Private pLoad_FilePath2 As String = "C:\"
    Private pMesh_CSV_File2 As String = "\SAMPLE\SAMPLE_MESH_2.CSV"

    ''' <summary>
    ''' Cell states, indexed as (row from top, column). 0 is off, 1 is selected, and 2 is selected
    ''' since the last redraw; Init_Mesh2 turns every 2 into 1. Row r holds the secondary codes
    ''' whose first digit is 7 - r, and the column is the second digit.
    ''' </summary>
    Private pMeshCodeOnOff(,) As Integer = New Integer(0, 0) {}
    ''' <summary>
    ''' Current code in "####-##" form, shown in lblMeshNo and txtMeshNo. Init_Mesh2 selects the
    ''' list item equal to it.
    ''' </summary>
    Private pMesh_Now_Code As String = "0000"

    ''' <summary>
    ''' Cells per side of the grid. Several range checks are written directly as 0 to 7, so they
    ''' agree with this value only while it stays 8.
    ''' </summary>
    Private pDEF_PICBOX_MASU As Integer = 8
    ''' <summary>
    ''' The grid covers this fraction of PictureBox1 in each direction and is centred, leaving
    ''' margins for the title and axis labels.
    ''' </summary>
    Private pDEF_PICBOX_SCAL As Double = 0.8
    Private wX_Width As Double = 0
    Private wY_Height As Double = 0

    ''' <summary>
    ''' Grid bounds in picture box pixels. Init_Mesh2 sets them and PictureBox1_MouseDown reads them
    ''' back, so a click is mapped using the geometry of the last redraw.
    ''' </summary>
    Private wX_St As Double = 0
    Private wY_St As Double = 0
    Private wX_Ed As Double = 0
    Private wY_Ed As Double = 0

    ''' <summary>
    ''' Number of gLoad_MeshData2 entries that belong to other primary meshes, recomputed by each
    ''' Init_Mesh2.
    ''' </summary>
    Private pMesh2_Data_Counts As Integer = 0
    ''' <summary>
    ''' gLoad_MeshData2 and 3 as they stood on opening, for Button5.
    ''' </summary>
    Private pSave_MeshData() As Object

    ''' <summary>
    ''' Swallows WM_SYSCOMMAND (&amp;H112) carrying SC_CLOSE, so the title bar close button and the
    ''' system menu cannot close the form. It closes only through Button2 or Button5, and each of
    ''' them sets gOk_CancelFlag first.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const SC_CLOSE As Integer = &HF060

        If m.Msg = &H112 AndAlso (m.WParam.ToInt32 = SC_CLOSE) Then
            Return
        End If

        MyBase.WndProc(m)
    End Sub

    Private Sub frm_SetupMesh2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = gVersion_String & " [2次メッシュ指定選択]"
        Me.WindowState = FormWindowState.Normal
        ' Setting TopMost and then clearing it, with DoEvents in between, brings the window to the
        ' front once without keeping it above other windows.
        Me.TopMost = True
        Application.DoEvents()
        Me.TopMost = False

        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage

        ' Both paths are placed under the folder returned by ComParam.Get_UserPath.
        pLoad_FilePath2 = ComParam.Get_UserPath & pDEF_MESH_FILE.Trim
        pMesh_CSV_File2 = ComParam.Get_UserPath & pMesh_CSV_File2.Trim

        ' ReDim takes upper bounds, so the array is 9 by 9; the grid uses only indices 0 to 7.
        ReDim pMeshCodeOnOff(pDEF_PICBOX_MASU, pDEF_PICBOX_MASU)  '2次メッシュの数
        pMesh_Now_Code = gDEF_MESH_NAME1.Trim & "-00"
        lblMeshNo.Text = pMesh_Now_Code.Trim
        txtMeshNo.Text = ""

        ' With no loaded data the grid starts empty. Otherwise the loaded entries of this primary
        ' mesh are marked before the first drawing.
        If gLoad_MeshData2 Is Nothing Then
            Call Save_Mesh_Data()
            Init_Mesh2()
        Else
            Try
                Dim n As Integer = 0
                Dim i As Integer = 0
                Dim wMesh_No1 As String = ""
                Dim wMesh_No2 As String = ""
                Dim wData_LINE As String = ""
                Dim wPTN_X As Integer = 0
                Dim wPTN_Y As Integer = 0
                ' The scan stops at the first entry that is not 6 or 7 characters long, or whose
                ' cell is out of range; entries before it stay marked. A non-digit secondary part
                ' makes CInt throw, and the empty Catch ends the scan.
                For i = 0 To gLoad_MeshData2.Length - 1
                    wData_LINE = gLoad_MeshData2(i).Trim

                    If wData_LINE.Length < 6 Then Exit For
                    If wData_LINE.Length > 7 Then Exit For

                    wMesh_No1 = wData_LINE.Substring(0, 4)
                    ' A 6-character code holds its secondary part at indices 4 and 5. A
                    ' 7-character code holds it at 5 and 6, after a separator at index 4.
                    If wData_LINE.Length = 6 Then
                        wMesh_No2 = wData_LINE.Substring(4, 2)
                    ElseIf wData_LINE.Length = 7 Then
                        wMesh_No2 = wData_LINE.Substring(5, 2)
                    Else
                        wMesh_No2 = wData_LINE.Substring(4, 2)
                    End If

                    If wMesh_No1.Trim = gDEF_MESH_NAME1.Trim Then
                        wData_LINE = wMesh_No1.Trim & "-" & wMesh_No2.Trim
                        ' Example: secondary part "45" gives row 8 - 4 - 1 = 3 and column 5. A
                        ' first digit of 8 or 9 gives a negative row, and a second digit of 8 or 9
                        ' gives a column above 7; either one ends the scan.
                        wPTN_X = pDEF_PICBOX_MASU - CInt(wMesh_No2.Substring(0, 1)) - 1
                        wPTN_Y = CInt(wMesh_No2.Substring(1, 1))
                        If wPTN_X < 0 Or wPTN_X > 7 Or wPTN_Y < 0 Or wPTN_Y > 7 Then
                            Exit For
                        End If
                        pMeshCodeOnOff(wPTN_X, wPTN_Y) = 1
                        ' pMesh_Now_Code ends as the last matching entry, which Init_Mesh2 then
                        ' selects in the list.
                        pMesh_Now_Code = wData_LINE
                        lblMeshNo.Text = pMesh_Now_Code.Trim
                        n += 1
                    End If
                Next
            Catch ex As Exception
            End Try

            ' Snapshot of gLoad_MeshData2 and 3 as they stood on opening, so Button5 can undo a
            ' load done in this dialog. The branch above takes it as well.
            Call Save_Mesh_Data()


            Application.DoEvents()
            Init_Mesh2(1)
        End If
    End Sub

    ''' <summary>
    ''' Redraws the whole grid into a new bitmap from pMeshCodeOnOff and refreshes the counts. With
    ''' aPutList = 1 it also rebuilds ListBox1 with the selected cells in drawing order, top row
    ''' first and left to right, and then selects pMesh_Now_Code. With 0 the list and its selection
    ''' are left alone. Any exception ends the redraw through the empty Catch.
    ''' </summary>
    Private Sub Init_Mesh2(Optional aPutList As Integer = 1)

        ' Example: a 500 by 400 box gives a 400 by 320 grid that starts at (50, 40) and ends at
        ' (450, 360), with cells of 50 by 40 pixels.
        wX_Width = PictureBox1.Width * pDEF_PICBOX_SCAL
        wY_Height = PictureBox1.Height * pDEF_PICBOX_SCAL

        wX_St = (PictureBox1.Width - wX_Width) * 0.5
        wY_St = (PictureBox1.Height - wY_Height) * 0.5

        wX_Ed = wX_St + wX_Width
        wY_Ed = wY_St + wY_Height

        Try
            Dim pen_Line As Pen = New Pen(Color.Black, 0.1)
            Dim img As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            ' The previous drawing is released once the new one is shown.
            Dim oldImg As Image = PictureBox1.Image
            PictureBox1.Image = img
            If oldImg IsNot Nothing Then oldImg.Dispose()
            Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)  '描画先とするImageオブジェクト
            g.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighSpeed
            lblMeshNo.Text = pMesh_Now_Code.Trim
            txtMeshNo.Text = pMesh_Now_Code.Trim

            If aPutList = 1 Then ListBox1.Items.Clear()

            g.DrawLine(pen_Line, CInt(wX_St), CInt(wY_St), CInt(wX_Ed), CInt(wY_St))
            g.DrawLine(pen_Line, CInt(wX_Ed), CInt(wY_St), CInt(wX_Ed), CInt(wY_Ed))
            g.DrawLine(pen_Line, CInt(wX_Ed), CInt(wY_Ed), CInt(wX_St), CInt(wY_Ed))
            g.DrawLine(pen_Line, CInt(wX_St), CInt(wY_St), CInt(wX_St), CInt(wY_Ed))

            Dim i As Integer = 0
            Dim wDotStepX As Double
            Dim wDotStepY As Double
            Dim wDotPoint As Double

            wDotStepX = wX_Width / pDEF_PICBOX_MASU
            wDotPoint = wX_St
            ' The loop runs from 0 to MASU - 2 and draws the seven inner lines; the border drawn
            ' above supplies the two outer ones.
            For i = 0 To pDEF_PICBOX_MASU - 2
                wDotPoint += wDotStepX
                g.DrawLine(pen_Line, CInt(wDotPoint), CInt(wY_St), CInt(wDotPoint), CInt(wY_Ed))
            Next

            wDotStepY = wY_Height / pDEF_PICBOX_MASU
            wDotPoint = wY_St
            For i = 0 To pDEF_PICBOX_MASU - 2
                wDotPoint += wDotStepY
                g.DrawLine(pen_Line, CInt(wX_St), CInt(wDotPoint), CInt(wX_Ed), CInt(wDotPoint))
            Next

            Dim wFont2 As Font = New Font("MS UI Gothic", 20, FontStyle.Regular)
            Dim wFont_Space As Font = New Font("MS UI Gothic", 20, FontStyle.Italic)

            Dim wPointX As Double
            Dim wPointY As Double

            wPointX = wX_St + 100
            wPointY = wY_St - 30
            g.DrawString("2次メッシュ", wFont2, Brushes.Black, CSng(wPointX), CSng(wPointY))

            ' Column labels 0 to 7 run left to right under the grid. Row labels run bottom to top
            ' along its left side, so the bottom row is 0, matching the first digit of the code.
            wPointX = wX_St + (wDotStepX * 0.5) - 15
            wPointY = wY_St + wY_Height + 3
            For i = 0 To pDEF_PICBOX_MASU - 1
                g.DrawString(CStr(i).Trim, wFont_Space, Brushes.Red, CSng(wPointX), CSng(wPointY))
                wPointX += wDotStepX
            Next
            wPointX = wX_St - 30
            wPointY = wY_St + wY_Height - (wDotStepY * 0.5) - 10
            For i = 0 To pDEF_PICBOX_MASU - 1
                g.DrawString(CStr(i).Trim, wFont_Space, Brushes.Red, CSng(wPointX), CSng(wPointY))
                wPointY -= wDotStepY
            Next

            Dim tTITLE As String = ""
            Dim wFontSpace As New System.Drawing.Font("Arial", 8)
            Dim wBrush As New SolidBrush(Color.FromArgb(128, Color.Red))
            Dim wY1 As Double = 0
            Dim wY2 As Double = 0
            Dim wX1 As Double = 0
            Dim wX2 As Double = 0

            Dim tY As Integer = 0
            Dim wMeshName As String = ""
            Dim wIX As Integer = 0

            wY1 = wY_St
            wY2 = wY1 + wDotStepY
            For i = 0 To pDEF_PICBOX_MASU - 1
                wX1 = wX_St
                wX2 = wX1 + wDotStepX
                For tY = 0 To pDEF_PICBOX_MASU - 1
                    ' Row i, counted from the top, shows first digit 7 - i. Each cell is labelled
                    ' with its two-digit secondary code.
                    wIX = 7 - i
                    wMeshName = wIX.ToString.Trim & tY.ToString.Trim
                    g.DrawString(wMeshName, wFontSpace, Brushes.Black, CSng(CInt(wX1 + 13)), CSng(CInt((wY1 + wY2) * 0.5)))

                    If pMeshCodeOnOff(i, tY) = 1 Then
                        Dim rect As New RectangleF(CSng(wX1), CSng(wY1), CSng(wX2 - wX1), CSng(wY2 - wY1))
                        g.FillRectangle(wBrush, rect)

                        ' List entries are always built in "####-##" form, whichever form the code
                        ' arrived in. ListBox1_Click depends on this layout.
                        tTITLE = gDEF_MESH_NAME1.Trim & "-" & CStr(pDEF_PICBOX_MASU - i - 1).Trim & CStr(tY).Trim
                        If aPutList = 1 Then ListBox1.Items.Add(tTITLE.Trim)

                        g.DrawLine(pen_Line, CInt(wX1), CInt(wY1), CInt(wX2), CInt(wY1))
                        g.DrawLine(pen_Line, CInt(wX2), CInt(wY1), CInt(wX2), CInt(wY2))
                        g.DrawLine(pen_Line, CInt(wX1), CInt(wY2), CInt(wX2), CInt(wY2))
                        g.DrawLine(pen_Line, CInt(wX1), CInt(wY1), CInt(wX1), CInt(wY2))
                    Else
                        If pMeshCodeOnOff(i, tY) = 2 Then
                            Dim rect As New RectangleF(CSng(wX1), CSng(wY1), CSng(wX2 - wX1), CSng(wY2 - wY1))
                            g.FillRectangle(wBrush, rect)

                            tTITLE = gDEF_MESH_NAME1.Trim & "-" & CStr(pDEF_PICBOX_MASU - i - 1).Trim & CStr(tY).Trim
                            If aPutList = 1 Then ListBox1.Items.Add(tTITLE.Trim)
                            ' The change from 2 to 1 happens even when aPutList is 0, so after any
                            ' redraw only states 0 and 1 remain.
                            pMeshCodeOnOff(i, tY) = 1

                            g.DrawLine(pen_Line, CInt(wX1), CInt(wY1), CInt(wX2), CInt(wY1))
                            g.DrawLine(pen_Line, CInt(wX2), CInt(wY1), CInt(wX2), CInt(wY2))
                            g.DrawLine(pen_Line, CInt(wX1), CInt(wY2), CInt(wX2), CInt(wY2))
                            g.DrawLine(pen_Line, CInt(wX1), CInt(wY1), CInt(wX1), CInt(wY2))
                        End If
                    End If

                    wX1 += wDotStepX
                    wX2 += wDotStepX
                Next

                wY1 += wDotStepY
                wY2 += wDotStepY
            Next

            ' The Graphics, pen, fonts and brush made for this redraw are released here. The
            ' bitmap stays with PictureBox1 until the next redraw disposes it.
            g.Dispose()
            pen_Line.Dispose()
            wFont2.Dispose()
            wFont_Space.Dispose()
            wFontSpace.Dispose()
            wBrush.Dispose()
            PictureBox1.Refresh()

            Dim tTEXT As String = ""

            ' When no item equals pMesh_Now_Code, the rebuilt list is left with no selection.
            If aPutList = 1 Then
                For i = 0 To ListBox1.Items.Count - 1
                    If ListBox1.Items(i) = pMesh_Now_Code.Trim Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

            '総数
            '読み込み分
            pMesh2_Data_Counts = 0
            ' Counts loaded entries of other primary meshes, so lblCounts shows that number plus
            ' the list count. With no loaded data there are none.
            For i = 0 To If(gLoad_MeshData2?.Length, 0) - 1
                ' Substring(0, 4) is the primary part in both code forms. An entry shorter than 4
                ' characters throws and ends the method through the Catch before the count labels
                ' update.
                tTEXT = gLoad_MeshData2(i).Trim
                tTITLE = tTEXT.Substring(0, 4)
                If tTITLE.Trim <> gDEF_MESH_NAME1.Trim Then
                    pMesh2_Data_Counts += 1
                End If
            Next

            '設定分
            ListBox1.Refresh()
            ' lblCount shows the cells chosen in this primary mesh. lblCounts shows the total that
            ' Button2 and Button4 would write out.
            lblCount.Text = CStr(ListBox1.Items.Count).Trim
            lblCounts.Text = CStr(pMesh2_Data_Counts + ListBox1.Items.Count).Trim

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the cell under the click by walking the grid with the bounds from the last Init_Mesh2,
    ''' toggles that cell and redraws. An off cell becomes 2 and any other state becomes 0, so
    ''' clicking a selected cell clears it. The current code moves to the clicked cell even when the
    ''' click clears it.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        Dim wX As Double = e.X
        Dim wY As Double = e.Y

        Dim wDotStepX As Double
        Dim wDotStepY As Double

        wDotStepX = wX_Width / pDEF_PICBOX_MASU
        wDotStepY = wY_Height / pDEF_PICBOX_MASU

        Try
            Dim wX1 As Double = 0
            Dim wX2 As Double = 0
            Dim wY1 As Double = 0
            Dim wY2 As Double = 0

            Dim tY As Integer = 0
            Dim tX As Integer = 0

            wY1 = wY_St
            wY2 = wY1 + wDotStepY
            For tY = 0 To pDEF_PICBOX_MASU - 1
                wX1 = wX_St
                wX2 = wX1 + wDotStepX
                For tX = 0 To pDEF_PICBOX_MASU - 1

                    ' The far bounds are exclusive, so a point exactly on a shared line belongs to
                    ' one cell only. A click outside the grid matches nothing but still redraws.
                    If wX1 <= wX And wX < wX2 Then
                        If wY1 <= wY And wY < wY2 Then
                            ' Example: with 50-pixel columns from x = 50 and 40-pixel rows from y
                            ' = 40, a click at (170, 100) falls in column 2 (150 to 200) and row 1
                            ' (80 to 120). That gives secondary code "62", since 8 - 1 - 1 = 6.
                            pMesh_Now_Code = gDEF_MESH_NAME1.Trim & "-" & CStr(pDEF_PICBOX_MASU - tY - 1).Trim & CStr(tX).Trim

                            If pMeshCodeOnOff(tY, tX) = 0 Then
                                pMeshCodeOnOff(tY, tX) = 2 '選択
                            Else
                                pMeshCodeOnOff(tY, tX) = 0  '選択解除
                            End If

                            lblMeshNo.Text = pMesh_Now_Code.Trim
                            txtMeshNo.Text = pMesh_Now_Code.Trim
                        End If
                    End If
                    wX1 += wDotStepX
                    wX2 += wDotStepX

                Next

                wY1 += wDotStepY
                wY2 += wDotStepY
            Next

            Init_Mesh2()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the code typed in txtMeshNo. It must be 6 or 7 characters long, its first four
    ''' characters must be gDEF_MESH_NAME1 and appear in gDEF_Mesh1Code, and its secondary digits
    ''' must each be 0 to 7. A valid code marks its cell and becomes the current code; it never
    ''' clears a cell. A failed check shows an error, selects the text for retyping and leaves the
    ''' grid unchanged.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim wMeshNo As String = txtMeshNo.Text.Trim

        ' The message shows the form the user most likely meant, judged by whether the text
        ' contains a dash.
        If wMeshNo.Length < 6 Then
            If wMeshNo.IndexOf("-") < 0 Then
                MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            txtMeshNo.Focus()
            txtMeshNo.SelectAll()
            Exit Sub
        End If

        If wMeshNo.Length > 7 Then
            If wMeshNo.IndexOf("-") < 0 Then
                MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            txtMeshNo.Focus()
            txtMeshNo.SelectAll()
            Exit Sub
        End If

        Try
            Dim i As Integer = 0
            Dim tX As Integer = 0
            Dim tY As Integer = 0
            Dim wMesh_No1 As String = ""
            Dim wMesh_No2 As String = ""
            Dim wFlag As Integer = 0

            ' The six-character form becomes state 1 and the seven-character form state 2, and the
            ' redraw below lists both alike. The primary part must appear in gDEF_Mesh1Code and be
            ' gDEF_MESH_NAME1, the cell this grid shows, so the listed code is the typed one.
            If wMeshNo.Length = 6 Then
                wMesh_No1 = wMeshNo.Substring(0, 4)
                wMesh_No2 = wMeshNo.Substring(4, 2)

                wFlag = 0
                For i = 0 To gDEF_Mesh1Code.Length - 1
                    If wMesh_No1.Trim = gDEF_Mesh1Code(i).Trim Then
                        wFlag = 1
                        Exit For
                    End If
                Next
                If wMesh_No1.Trim <> gDEF_MESH_NAME1.Trim Then wFlag = 0
                If wFlag = 0 Then
                    If wMeshNo.IndexOf("-") < 0 Then
                        MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    txtMeshNo.Focus()
                    txtMeshNo.SelectAll()
                    Exit Sub
                End If

                wMeshNo = wMesh_No1.Trim & "-" & wMesh_No2.Trim
                tY = pDEF_PICBOX_MASU - CInt(wMesh_No2.Substring(0, 1)) - 1
                tX = CInt(wMesh_No2.Substring(1, 1))
                ' By this point wMeshNo holds the dashed form, so this range error shows the
                ' ####-## message.
                If tY < 0 Or tY > 7 Or tX < 0 Or tX > 7 Then
                    If wMeshNo.IndexOf("-") < 0 Then
                        MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    txtMeshNo.Focus()
                    txtMeshNo.SelectAll()
                    Exit Sub
                End If
                pMeshCodeOnOff(tY, tX) = 1
                pMesh_Now_Code = wMeshNo
                lblMeshNo.Text = pMesh_Now_Code.Trim

            ElseIf wMeshNo.Length = 7 Then
                wMesh_No1 = wMeshNo.Substring(0, 4)
                ' The character at index 4 is skipped without being checked.
                wMesh_No2 = wMeshNo.Substring(5, 2)

                wFlag = 0
                For i = 0 To gDEF_Mesh1Code.Length - 1
                    If wMesh_No1.Trim = gDEF_Mesh1Code(i).Trim Then
                        wFlag = 1
                        Exit For
                    End If
                Next
                If wMesh_No1.Trim <> gDEF_MESH_NAME1.Trim Then wFlag = 0
                If wFlag = 0 Then
                    If wMeshNo.IndexOf("-") < 0 Then
                        MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    txtMeshNo.Focus()
                    txtMeshNo.SelectAll()
                    Exit Sub
                End If

                wMeshNo = wMesh_No1.Trim & "-" & wMesh_No2.Trim
                tY = pDEF_PICBOX_MASU - CInt(wMesh_No2.Substring(0, 1)) - 1
                tX = CInt(wMesh_No2.Substring(1, 1))
                If tY < 0 Or tY > 7 Or tX < 0 Or tX > 7 Then
                    If wMeshNo.IndexOf("-") < 0 Then
                        MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    txtMeshNo.Focus()
                    txtMeshNo.SelectAll()
                    Exit Sub
                End If
                pMeshCodeOnOff(tY, tX) = 2
                pMesh_Now_Code = wMeshNo
                lblMeshNo.Text = pMesh_Now_Code.Trim
            End If

            Init_Mesh2()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears every cell of this primary mesh. Entries of other primary meshes in gLoad_MeshData2
    ''' are untouched and still counted. Init_Mesh2 then writes the reset -00 code over the "----"
    ''' shown in lblMeshNo.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Array.Clear(pMeshCodeOnOff, 0, pMeshCodeOnOff.Length)
        lblMeshNo.Text = "----"
        txtMeshNo.Text = ""
        pMesh_Now_Code = gDEF_MESH_NAME1.Trim & "-00"
        Init_Mesh2()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The dialog opens in the folder of the last used file, or on the desktop when that file
        ' no longer exists. pMesh_CSV_File2 holds only that folder until a file is picked, and
        ' keeps the folder if the dialog is cancelled.
        If File.Exists(pMesh_CSV_File2) Then
            pMesh_CSV_File2 = ComParam.Get_Directory_Name(pMesh_CSV_File2) & "\"
        Else
            pMesh_CSV_File2 = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\"
        End If

        Dim Dlg = New OpenFileDialog()
        Dlg.FileName = ComParam.Get_File_Name(pMesh_CSV_File2)
        Dlg.InitialDirectory = ComParam.Get_Directory_Name(pMesh_CSV_File2)
        Dlg.Filter = "CSVファイル(*.CSV;*.csv)|*.CSV;*.csv|すべてのファイル(*.*)|*.*"
        Dlg.FilterIndex = 1
        Dlg.Title = "2次メッシュ抽出(CSV)開くファイルを選択してください"
        Dlg.RestoreDirectory = True
        Dlg.CheckFileExists = True
        Dlg.CheckPathExists = True

        If Dlg.ShowDialog() = DialogResult.OK Then
            pMesh_CSV_File2 = Dlg.FileName
        Else
            Exit Sub
        End If

        Application.DoEvents()

        Try
            ' The lines are checked into a new grid. It and the lines replace the grid and
            ' gLoad_MeshData2 only when every line has passed, so a load that aborts leaves both
            ' as they were.
            Dim wOnOff(pDEF_PICBOX_MASU, pDEF_PICBOX_MASU) As Integer

            ' Code page 932 is Shift_JIS, the same encoding used when saving.
            Dim wLoad_Data() As String = File.ReadAllLines(pMesh_CSV_File2, System.Text.Encoding.GetEncoding(932))

            Dim i As Integer = 0
            Dim wMesh_No1 As String = ""
            Dim wMesh_No2 As String = ""
            Dim wData_LINE As String = ""
            Dim wPTN_X As Integer = 0
            Dim wPTN_Y As Integer = 0
            ' Every line must trim to 6 or 7 characters, so a blank line aborts the load. Lines of
            ' other primary meshes are only length-checked and then kept. Lines of this primary
            ' mesh must map into the grid and may occur only once.
            For i = 0 To wLoad_Data.Length - 1
                wData_LINE = wLoad_Data(i).Trim

                If wData_LINE.Length < 6 Then
                    MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If wData_LINE.Length > 7 Then
                    MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                wMesh_No1 = wData_LINE.Substring(0, 4)
                If wData_LINE.Length = 6 Then
                    wMesh_No2 = wData_LINE.Substring(4, 2)
                ElseIf wData_LINE.Length = 7 Then
                    wMesh_No2 = wData_LINE.Substring(5, 2)
                Else
                    wMesh_No2 = wData_LINE.Substring(4, 2)
                End If

                ' Lines are stored trimmed but keep their original 6- or 7-character form.
                wLoad_Data(i) = wData_LINE.Trim
                If wMesh_No1.Trim = gDEF_MESH_NAME1.Trim Then
                    wData_LINE = wMesh_No1.Trim & "-" & wMesh_No2.Trim
                    wPTN_X = pDEF_PICBOX_MASU - CInt(wMesh_No2.Substring(0, 1)) - 1
                    wPTN_Y = CInt(wMesh_No2.Substring(1, 1))
                    If wPTN_X < 0 Or wPTN_X > 7 Or wPTN_Y < 0 Or wPTN_Y > 7 Then
                        MessageBox.Show("正しく2次メッシュ番号(######)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    ' Duplicates are detected by cell, so the 6-character and 7-character forms of
                    ' the same code count as the same entry.
                    If wOnOff(wPTN_X, wPTN_Y) = 1 Then
                        MessageBox.Show(wData_LINE.Trim & ":データが重複しております。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    wOnOff(wPTN_X, wPTN_Y) = 1
                    ' pMesh_Now_Code and lblMeshNo change as lines pass, even when a later line
                    ' then aborts the load.
                    pMesh_Now_Code = wData_LINE
                    lblMeshNo.Text = pMesh_Now_Code.Trim
                End If
            Next
            gLoad_MeshData2 = wLoad_Data
            pMeshCodeOnOff = wOnOff

            ' Only a load in which every line passed reaches this point. It drops gLoad_MeshData3
            ' and sets gDEF_MESH_TYPE to 2.
            gLoad_MeshData3 = Nothing

            gDEF_MESH_TYPE = 2

            Init_Mesh2()

            wData_LINE = "2次メッシュ・ファイル(CSV)の読み込みを完了しました。" & vbNewLine & vbNewLine & vbNewLine & _
                         "本画面は指定2次メッシュ番号のデータのみ表示されます。"
            MessageBox.Show(wData_LINE, "抽出メッシュ・データの読み込み", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("2次メッシュ・ファイル(CSV)が正しく読み込めませんでした。", "抽出メッシュ・データの読み込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the other-primary entries of gLoad_MeshData2 and then the ListBox1 codes, one per
    ''' line in Shift_JIS, each with its dashes removed. The file holds the same set that Button2
    ''' would commit. Saving changes no grid or global mesh data; only gDEF_MESH_TYPE changes, set
    ''' to 2 after a full write.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If File.Exists(pMesh_CSV_File2) Then
            pMesh_CSV_File2 = ComParam.Get_Directory_Name(pMesh_CSV_File2) & "\"
        Else
            pMesh_CSV_File2 = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\"
        End If

        Dim Dlg = New SaveFileDialog()
        Dlg.FileName = ComParam.Get_File_Name(pMesh_CSV_File2)
        Dlg.InitialDirectory = ComParam.Get_Directory_Name(pMesh_CSV_File2)
        Dlg.Filter = "CSVファイル(*.CSV;*.csv)|*.CSV;*.csv|すべてのファイル(*.*)|*.*"
        Dlg.FilterIndex = 1
        Dlg.Title = "抽出2次メッシュ設定の保存先のファイルを選択してください"
        Dlg.RestoreDirectory = True
        Dlg.OverwritePrompt = True
        Dlg.CheckPathExists = True

        If Dlg.ShowDialog() = DialogResult.OK Then
            pMesh_CSV_File2 = Dlg.FileName.Trim
        Else
            Exit Sub
        End If

        Dim pCSV_File As StreamWriter
        Try
            Dim tSAVE As String = ComParam.Get_Directory_Name(pMesh_CSV_File2)
            ' A missing target folder is created before the writer opens. A failure in either step
            ' stops before anything is written.
            If Not Directory.Exists(tSAVE) Then
                Directory.CreateDirectory(tSAVE)
                Application.DoEvents()
            End If

            pCSV_File = New StreamWriter(pMesh_CSV_File2, False, System.Text.Encoding.GetEncoding(932))
        Catch ex As Exception
            MessageBox.Show("抽出2次メッシュの保存に失敗しました。", "抽出メッシュ・データの保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim j As Integer = 0
        Dim tTITLE As String = ""
        Dim tTEXT As String = ""

        '読み込み分
        Try
            ' If gLoad_MeshData2 is Nothing, or an entry is too short for Substring, this loop
            ' ends through its empty Catch and the list entries are still written.
            For j = 0 To gLoad_MeshData2.Length - 1
                tTEXT = gLoad_MeshData2(j).Trim
                tTITLE = tTEXT.Substring(0, 4)
                If tTITLE.Trim <> gDEF_MESH_NAME1.Trim Then
                    tTEXT = tTEXT.Replace("-", "")
                    pCSV_File.WriteLine(tTEXT)
                End If
            Next
        Catch ex As Exception
        End Try
        '設定分
        Try
            For j = 0 To ListBox1.Items.Count - 1
                tTEXT = ListBox1.Items(j).ToString.Trim
                tTEXT = tTEXT.Replace("-", "")
                pCSV_File.WriteLine(tTEXT)
            Next
            pCSV_File.Close()
            pCSV_File = Nothing
            gDEF_MESH_TYPE = 2
        Catch ex As Exception
            MessageBox.Show("抽出2次メッシュの保存に失敗しました。", "抽出メッシュ・データの保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The file is released; a second failure while closing is ignored.
            Try
                If pCSV_File IsNot Nothing Then pCSV_File.Close()
            Catch exx As Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Commits the selection and closes the form. gLoad_MeshData2 becomes the other-primary entries
    ''' followed by the list codes. gLoad_MeshData1 becomes the distinct primary codes of that
    ''' result. gLoad_MeshData3 keeps only the tertiary entries whose secondary cell is in the new
    ''' gLoad_MeshData2. gOk_CancelFlag is set True first, and the form closes even when a step
    ''' fails.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        gOk_CancelFlag = True

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim n As Integer = 0
        Dim wFlag As Integer = 0
        Dim tTEXT As String = ""
        Dim tMESH3 As String = ""
        Dim tMESH2 As String = ""
        ' One fixed buffer of 8601601 entries holds each intermediate result, and n counts how
        ' many entries are used. ReDim to n - 1 with n = 0 gives an empty array.
        Dim wMESH_TEXT(8601600) As String
        n = 0
        Dim tTITLE As String = ""
        Try
            '読み込み分
            n = 0
            ' If gLoad_MeshData2 is Nothing, this loop throws at once and its empty Catch leaves n
            ' at 0.
            For i = 0 To gLoad_MeshData2.Length - 1
                tTEXT = gLoad_MeshData2(i).Trim
                tTITLE = tTEXT.Substring(0, 4)
                If tTITLE.Trim <> gDEF_MESH_NAME1.Trim Then
                    wMESH_TEXT(n) = tTEXT.Trim
                    n += 1
                End If
            Next
        Catch ex As Exception
        End Try
        '新規
        Try
            For i = 0 To ListBox1.Items.Count - 1
                tTEXT = ListBox1.Items(i).ToString.Trim
                wMESH_TEXT(n) = tTEXT.Trim
                n += 1
            Next

            '-------------------------------------------------------------------------------
            '指定メッシュを設定
            '-------------------------------------------------------------------------------
            ReDim gLoad_MeshData2(n - 1)
            For i = 0 To n - 1
                gLoad_MeshData2(i) = wMESH_TEXT(i)
            Next

            '1次メッシュ番号一覧を設定
            ReDim wMESH_TEXT(8601600)
            n = 0
            ' Distinct primary codes are gathered in first-seen order by linear search, so
            ' repeated primaries in gLoad_MeshData2 yield one entry.
            For i = 0 To gLoad_MeshData2.Length - 1
                tTEXT = gLoad_MeshData2(i).Trim
                tTITLE = tTEXT.Substring(0, 4)
                wFlag = 0
                For j = 0 To n - 1
                    If tTITLE.Trim = wMESH_TEXT(j) Then
                        wFlag = 1
                        Exit For
                    End If
                Next
                If wFlag = 0 Then
                    wMESH_TEXT(n) = tTITLE.Trim
                    n += 1
                End If
            Next
            ReDim gLoad_MeshData1(n - 1)
            For i = 0 To n - 1
                gLoad_MeshData1(i) = wMESH_TEXT(i).Trim
            Next

            '指定2次メッシュに含まれる3次メッシュのみ残す
            ReDim wMESH_TEXT(8601600)
            If gLoad_MeshData3 IsNot Nothing Then
                n = 0
                For i = 0 To gLoad_MeshData3.Length - 1
                    tTEXT = gLoad_MeshData3(i).Trim
                    ' Example: tertiary "1234-56-78" becomes "12345678" and is cut to "123456". It
                    ' is kept when some gLoad_MeshData2 entry, such as "1234-56", reads "123456"
                    ' once its dash is removed. An entry shorter than 6 characters after the dash
                    ' is removed throws, and the error message is shown.
                    tMESH3 = tTEXT.Replace("-", "")
                    tMESH3 = tMESH3.Substring(0, 6)
                    wFlag = 0
                    For j = 0 To gLoad_MeshData2.Length - 1
                        tMESH2 = gLoad_MeshData2(j).Trim
                        tMESH2 = tMESH2.Replace("-", "")
                        If tMESH3 = tMESH2 Then
                            wFlag = 1
                            Exit For
                        End If
                    Next
                    If wFlag = 1 Then
                        wMESH_TEXT(n) = tTEXT.Trim
                        n += 1
                    End If
                Next
                ReDim gLoad_MeshData3(n - 1)
                For i = 0 To n - 1
                    gLoad_MeshData3(i) = wMESH_TEXT(i).Trim
                Next
            End If
            ' After this ReDim the large buffer is no longer referenced.
            ReDim wMESH_TEXT(0)

        Catch ex As Exception

            MessageBox.Show("設定に失敗しました。", "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Me.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Restores gLoad_MeshData2 and 3 as they were on opening. gDEF_MESH_TYPE keeps whatever
        ' Button3 set.
        Call Load_Mesh_Data()
        Application.DoEvents()
        gOk_CancelFlag = False
        Me.Close()
    End Sub

    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        Try
            Dim x As Integer = 0
            Dim y As Integer = 0
            Dim wMesh_No1 As String = ""
            Dim wMesh_No2 As String = ""
            Dim wMesh_Code As String = ""

            If ListBox1.SelectedItems.Count > 0 Then
                wMesh_Code = ListBox1.SelectedItems(0).ToString.Trim
                wMesh_No1 = wMesh_Code.Substring(0, 4)
                wMesh_No2 = wMesh_Code.Substring(5, 2)
                wMesh_Code = wMesh_No1.Trim & "-" & wMesh_No2.Trim

                x = pDEF_PICBOX_MASU - CInt(wMesh_No2.Substring(0, 1)) - 1
                y = CInt(wMesh_No2.Substring(1, 1))
                If x < 0 Or x > 7 Or y < 0 Or y > 7 Then
                    MessageBox.Show("正しく2次メッシュ番号(####-##)を入力してください。", "メッシュ番号入力設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                pMeshCodeOnOff(x, y) = 2

                pMesh_Now_Code = wMesh_Code
                lblMeshNo.Text = pMesh_Now_Code.Trim
                Init_Mesh2(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the text box applies the typed code as Button6 does.
    ''' </summary>
    Private Sub txtMeshNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMeshNo.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Call Button6_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Keeps a copy of gLoad_MeshData2 and 3, Nothing included, in the form. Load_Mesh_Data puts
    ''' the same copy back.
    ''' </summary>
    Private Sub Save_Mesh_Data()
        ' Clone copies each array, and the ?. operator keeps Nothing as Nothing.
        pSave_MeshData = {gLoad_MeshData2?.Clone(), gLoad_MeshData3?.Clone()}
    End Sub

    ''' <summary>
    ''' Puts the snapshot arrays back as they are, Nothing included. Save_Mesh_Data must have run
    ''' first; the Load handler calls it in both branches.
    ''' </summary>
    Private Sub Load_Mesh_Data()
        gLoad_MeshData2 = pSave_MeshData(0)
        gLoad_MeshData3 = pSave_MeshData(1)
    End Sub
End Class
