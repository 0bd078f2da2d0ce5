Imports System.IO

''' <summary>
''' Shows the rain of one time slice of a RAP file on the map of Japan (img_mapjapan.jpg in the
''' user folder). The file's first and last slice times bound the choice made in frm_VIEWSetup.
''' </summary>
Public Class frm_View
    Dim clsRapFile As New RapFileControl()

    '/　入力ファイル名（フルパス）
    Dim pInFile As String = ""

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The title-bar close is disabled like the sibling forms; 閉じる closes the form.
        If m.Msg = &H112 AndAlso m.WParam.ToInt32() = &HF060 Then
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Private Sub frm_View_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = gVersion_String & " [雨量データの表示]"
        Load_Map()
    End Sub

    ' 地図を読み直す
    Private Sub Load_Map()
        Try
            PictureBox1.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(clsRapFile.Get_UserPath() & "\img_mapjapan.jpg")))
        Catch ex As Exception
            lblMsg01.Text = "地図の表示に失敗しました。"
        End Try
    End Sub

    ' ファイル指定
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim typOFD As New OpenFileDialog

        typOFD.Filter = "RAPファイル(*.RAP;*.rap)|*.rap;*.rap|すべてのファイル(*.*)|*.*"
        typOFD.FilterIndex = 1
        typOFD.Title = "開くファイルを選択してください"
        typOFD.RestoreDirectory = True
        typOFD.CheckFileExists = True

        If typOFD.ShowDialog() = DialogResult.OK Then
            Load_RapFile(typOFD.FileName)
        End If
    End Sub

    ' 先頭と最終の時刻を表示範囲にする
    Public Sub Load_RapFile(ByVal aInFile As String)
        ' Button2 is switched back on only after both the first and the last slice read without
        ' error, so a failed read leaves the display settings unreachable.
        Button2.Enabled = False
        pInFile = aInFile
        txtInfile.Text = Path.GetFileName(aInFile)
        ' Each read overwrites clsRapFile.gRAP_DateTime, so the start time must be copied out
        ' before the last slice is read.
        If Read_Slice(0) < 0 Then Exit Sub
        gVIEW_DateTimeSt = clsRapFile.gRAP_DateTime
        If Read_Slice(clsRapFile.gHourIndex_MaxCnt - 1) < 0 Then Exit Sub
        gVIEW_DateTimeEd = clsRapFile.gRAP_DateTime
        lblMsg01.Text = gVIEW_DateTimeSt & " ～ " & gVIEW_DateTimeEd
        Button2.Enabled = True
    End Sub

    ' 1時間分を一時ファイル経由で読み込む
    Private Function Read_Slice(ByVal aHourIndex As Integer) As Integer
        ' Every slice is decoded into RAP_Temp.CSV in the user folder, which is deleted straight
        ' away, even after a failed read; only what clsRapFile keeps in memory survives. A
        ' negative return marks failure.
        Dim vOutFile As String = clsRapFile.Get_UserPath() & "\RAP_Temp.CSV"
        Dim vRet As Integer = clsRapFile.Read_RAP_DataFile(pInFile, vOutFile, aHourIndex, 0)
        File.Delete(vOutFile)
        If vRet < 0 Then lblMsg01.Text = "正しく読み込むことが出来ませんでした。"
        Return vRet
    End Function

    ' 表示設定
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The flag is cleared before the dialog opens, so rain is drawn only if frm_VIEWSetup sets
        ' it to True.
        gOk_CancelFlag = False
        Dim frmChk As Form = New frm_VIEWSetup
        frmChk.ShowDialog()
        frmChk.Dispose()
        If gOk_CancelFlag = True Then Show_RainData()
    End Sub

    ' gVIEW_SET_DateTime の雨量を描画する
    Public Sub Show_RainData()
        ' Only the time of day is looked up in gRAP_TimeTable, so the date part of the choice is
        ' ignored. For example, "2003/01/01 13:00" becomes "13:00", and a time missing from the
        ' table gives IndexOf = -1 and the no-data message.
        Dim vTime As String = String.Format("{0:HH:mm}", CDate(gVIEW_SET_DateTime))
        Dim vIndex As Integer = Array.IndexOf(clsRapFile.gRAP_TimeTable, vTime)
        If vIndex < 0 OrElse Read_Slice(vIndex) < 0 Then
            lblMsg01.Text = "[" & gVIEW_SET_DateTime & "] のデータはありません。"
            Exit Sub
        End If
        ' With gVIEW_AppendData at 0 a fresh map wipes earlier rain; any other value draws this
        ' slice over the earlier ones.
        If gVIEW_AppendData = 0 Then Load_Map()

        ' Same placement of latitude and longitude on the image as frm_SetupMesh.Init_Mesh.
        Dim DefAdjX As Integer = -54
        Dim DefAdjY As Integer = -40
        Dim y_min As Double = 48
        Dim y_max As Double = 20
        Dim x_min As Double = 118
        Dim x_max As Double = 150
        ' y_max is less than y_min, so yd is negative and northern latitudes get smaller y. For an
        ' 840×790 image, xd = 800/32 = 25 and longitude 139 lands at x = 21·25 − 54 = 471. yd =
        ' 800/−28 ≈ −28.57, so latitude 35 lands at y = (−13)(−28.57) − 40 ≈ 331.
        Dim xd As Double = (PictureBox1.Image.Width - 40) / (x_max - x_min)
        Dim yd As Double = (PictureBox1.Image.Height + 10) / (y_max - y_min)

        ' Drawing goes into the map bitmap itself, so the rain stays until Load_Map replaces the
        ' image. The Refresh afterwards is what shows it.
        Using g As Graphics = Graphics.FromImage(PictureBox1.Image)
            For i As Integer = 0 To clsRapFile.gIdo_Cnt - 1
                For j As Integer = 0 To clsRapFile.gKeido_Cnt - 1
                    Dim vRain As Double = clsRapFile.gRain_Data(i, j)
                    If vRain > 0 Then
                        ' DrawRectangle draws only an outline, whose thickness is gVIEW_BoxSize.
                        ' Math.Abs keeps the cell's width and height positive even though yd is
                        ' negative.
                        Using myPen As New Pen(Rain_Color(vRain), CSng(gVIEW_BoxSize))
                            g.DrawRectangle(myPen, CSng((clsRapFile.gKeido_XYData(j) - x_min) * xd + DefAdjX), _
                                            CSng((clsRapFile.gIdo_XYData(i) - y_min) * yd + DefAdjY), _
                                            CSng(Math.Abs(clsRapFile.gKeido_Dt * xd)), CSng(Math.Abs(clsRapFile.gIdo_Dt * yd)))
                        End Using
                    End If
                Next j
            Next i
        End Using
        PictureBox1.Refresh()
        ' The shown time is that of the slice actually read.
        lblMsg01.Text = "[" & clsRapFile.gRAP_DateTime & "]"
    End Sub

    ' 雨量(mm)による色分け
    Private Function Rain_Color(ByVal aRain As Double) As Color
        ' The thresholds are tested from the highest down, and the first match wins: 12 mm is
        ' Orange and 0.5 mm is Blue. Only rain above 0 reaches this function.
        If aRain >= 50 Then Return Color.Crimson
        If aRain >= 20 Then Return Color.Red
        If aRain >= 10 Then Return Color.Orange
        If aRain >= 5 Then Return Color.Yellow
        If aRain >= 1 Then Return Color.Lime
        Return Color.Blue
    End Function

    ' 閉じる
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Close does not arrive as the system close command, so WndProc lets it through.
        Me.Close()
    End Sub
End Class
