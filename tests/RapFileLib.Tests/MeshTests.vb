' Output type 3 (standard regional mesh) over J2003101.RAP, as 実行 runs it with the data's own
' bounds, and the mesh dialog's list files.
Public Class MeshTests
    Private ReadOnly OutDir As String = New_OutDir()
    Private ReadOnly rap As New RapFileControl()

    Public Sub New()
        Dim csv As String = OutDir & "\J2003101.CSV"
        rap.Read_RAP_DataFile(RapFile, csv, 5, 0)
        rap.Make_IdoKeido_Mesh()
        gLoad_MeshData1 = {"5239"}
        gLoad_MeshData2 = {"5239-60"}
        gLoad_MeshData3 = {"5239-60-40"}
    End Sub

    ' The mesh file's columns as (code, latitude, longitude, rain at 06:00).
    Private Function Mesh_File(ByVal aLevel As Integer) As String()()
        gDEF_MESH_TYPE = aLevel
        Assert.Equal(0, rap.Get_Aria_RainData3(OutDir & "\J2003101.CSV", rap.gIdo_STart, rap.gKeido_STart,
                                                  rap.gIdo_STart + rap.gIdo_Dt * (rap.gIdo_Cnt - 1), rap.gKeido_STart + rap.gKeido_Dt * (rap.gKeido_Cnt - 1), 3, "0"))
        Dim rows()() As String = File.ReadAllLines(Path.Combine(OutDir, "DATA_MESH" & aLevel, "5239.CSV")).Select(Function(l) l.Split(","c).Skip(2).ToArray()).ToArray()
        Assert.Equal(4, rows.Length)
        Return Enumerable.Range(0, rows(0).Length).Select(Function(k) rows.Select(Function(r) r(k)).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub FirstLevelWritesTheListedBlockOnly()
        Dim cells()() As String = Mesh_File(1)
        Assert.False(File.Exists(Path.Combine(OutDir, "DATA_MESH1", "5238.CSV")))
        Assert.All(cells, Sub(c) Assert.Equal("5239", c(0)))
        ' The cell centred at 35.2041667N 139.00625E lies in the radar cell of row 0, column 1.
        Assert.Contains({"5239", "35.2041667", "139.0062500", "6"}, cells)
    End Sub

    <Fact>
    Public Sub SecondLevelWritesTheCellsOfTheListedSquare()
        Dim cells()() As String = Mesh_File(2)
        Assert.Equal(36, cells.Length)
        Assert.All(cells, Sub(c) Assert.Equal("523960", c(0)))
        Assert.Contains({"523960", "35.1958333", "139.0187500", "3"}, cells)
    End Sub

    <Fact>
    Public Sub ThirdLevelWritesTheListedCell()
        Assert.Equal({New String() {"52396040", "35.2041667", "139.0062500", "6"}}, Mesh_File(3))
    End Sub
End Class

Public Class MeshDialogTests
    ' The codes listed by a mesh dialog.
    Private Shared Function Items(ByVal aForm As Form) As String()
        Return Ctl(Of ListBox)(aForm, "ListBox1").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    ' A list file of the user folder, with the given lines.
    Private Shared Function List_File(ByVal ParamArray aLines() As String) As String
        Dim list As String = Path.Combine(UserPath(), "MESH_LIST_" & Guid.NewGuid().ToString("N") & ".CSV")
        File.WriteAllLines(list, aLines)
        Return list
    End Function

    ' frm_SetupMesh shown with the shipped 1st-level codes and map, and the given 2nd-level codes.
    Private Shared Function Show_Mesh_Dialog(Optional ByVal aMesh2() As String = Nothing) As frm_SetupMesh
        Install()
        Directory.CreateDirectory(Path.Combine(UserPath(), "DATA"))
        File.Copy(Path.Combine(AppDir, "DATA", "PARAMETER_MESH.CSV"), Path.Combine(UserPath(), "DATA", "PARAMETER_MESH.CSV"), True)
        File.Copy(Path.Combine(AppDir, "img_mapjapan_MESH.jpg"), Path.Combine(UserPath(), "img_mapjapan_MESH.jpg"), True)
        gLoad_MeshData1 = Nothing : gLoad_MeshData2 = aMesh2 : gLoad_MeshData3 = Nothing
        Dim f As New frm_SetupMesh()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub ClickOnTheDrawnCellOfAStretchedMapSelectsIt()
        Using f As frm_SetupMesh = Show_Mesh_Dialog()
            ' The map stretched to one and a half times its size, as autoscaling stretches it.
            Dim map As PictureBox = Ctl(Of PictureBox)(f, "PictureBox1")
            map.Size = New Size(map.Image.Width * 3 \ 2, map.Image.Height * 3 \ 2)
            ' Cell 5239 is drawn about image pixels (335-352, 259-272).
            Raise_Mouse(map, "OnMouseDown", 344 * 3 \ 2, 265 * 3 \ 2)
            Assert.Equal("5239", Ctl(Of TextBox)(f, "txtMeshNo").Text)
            Assert.Equal({"5239"}, Items(f))
        End Using
    End Sub

    <Fact>
    Public Sub ListIsSavedAndLoadedAsCsv()
        Dim list As String = Path.Combine(UserPath(), "MESH_LIST_" & Guid.NewGuid().ToString("N") & ".CSV")
        Using f As frm_SetupMesh = Show_Mesh_Dialog()
            Ctl(Of TextBox)(f, "txtMeshNo").Text = "5239"
            Ctl(Of Button)(f, "Button6").PerformClick()
            Answer_File_Dialog(list)
            Ctl(Of Button)(f, "Button4").PerformClick()
            Assert.Equal({"5239"}, File.ReadAllLines(list))

            Ctl(Of Button)(f, "Button1").PerformClick()
            Assert.Equal(0, Ctl(Of ListBox)(f, "ListBox1").Items.Count)
            ' A double click on the empty list removes nothing.
            Raise_Mouse(Ctl(Of ListBox)(f, "ListBox1"), "OnMouseDoubleClick", 5, 5)
            Answer_File_Dialog(list)
            Ctl(Of Button)(f, "Button3").PerformClick()
            Assert.Equal({"5239"}, gLoad_MeshData1)
            Assert.Equal({"5239"}, Items(f))

            ' A file with a line that is no code is refused and the list stays as loaded.
            Answer_File_Dialog(List_File("5239", ""))
            Dim boxes As List(Of String) = Answer_Boxes("OK", 1)
            Ctl(Of Button)(f, "Button3").PerformClick()
            Assert.Equal({"抽出1次メッシュの読み込み"}, boxes)
            Assert.Equal({"5239"}, gLoad_MeshData1)
        End Using
    End Sub

    <Fact>
    Public Sub CancelAnsweredYesPutsEveryLevelBackAsOpened_AndNoKeepsTheEdits()
        Using f As frm_SetupMesh = Show_Mesh_Dialog({"5239-60"})
            Ctl(Of Button)(f, "Button1").PerformClick()
            Answer_Boxes("No", 1)
            Ctl(Of Button)(f, "Button5").PerformClick()
            Assert.Null(gLoad_MeshData1)
            Assert.Null(gLoad_MeshData2)
            Answer_Boxes("Yes", 1)
            Ctl(Of Button)(f, "Button5").PerformClick()
            Assert.Null(gLoad_MeshData1)
            Assert.Equal({"5239-60"}, gLoad_MeshData2)
        End Using
    End Sub

    <Fact>
    Public Sub SecondLevelClickTakesOneCell_OtherCodesAndBadFilesAreRefused_AndCancelLeavesNoChoice()
        Install()
        gDEF_MESH_NAME1 = "5239" : gDEF_Mesh1Code = {"5239", "5240"}
        gLoad_MeshData2 = Nothing : gLoad_MeshData3 = Nothing
        ' A snapshot file left in the user folder by an earlier session.
        File.WriteAllLines(Path.Combine(UserPath(), "RAP_Temp.BIN"), {"5239"})
        Using f As New frm_SetupMesh2()
            f.Show()
            ' On a 400 x 400 box the cells are 40 pixels wide from 40, so x = 80 lies on the line
            ' between the columns 0 and 1 of the top row.
            Dim map As PictureBox = Ctl(Of PictureBox)(f, "PictureBox1")
            map.Size = New Size(400, 400)
            Ctl(Of Button)(f, "Button1").PerformClick()
            Raise_Mouse(map, "OnMouseDown", 80, 60)
            Assert.Equal({"5239-71"}, Items(f))
            Assert.Equal("1", Ctl(Of Label)(f, "lblCount").Text)

            Dim boxes As List(Of String) = Answer_Boxes("OK", 2)
            Ctl(Of TextBox)(f, "txtMeshNo").Text = "524060"
            Ctl(Of Button)(f, "Button6").PerformClick()
            Assert.Equal({"5239-71"}, Items(f))
            Answer_File_Dialog(List_File("523960", "x"))
            Ctl(Of Button)(f, "Button3").PerformClick()
            Assert.Equal({"メッシュ番号入力設定", "メッシュ番号入力設定"}, boxes)
            Assert.Null(gLoad_MeshData2)

            Ctl(Of Button)(f, "Button5").PerformClick()
            Assert.Null(gLoad_MeshData2)
        End Using
    End Sub

    <Fact>
    Public Sub ThirdLevelOpensOnTheStoredCell_KeepsTypedCodesOfThatCell_AndCancelGoesBackToTheOpening()
        Install()
        gDEF_MESH_NAME1 = "5239" : gDEF_Mesh1Code = {"5239"}
        gLoad_MeshData3 = {"5239-6040"}
        Using f As New frm_SetupMesh3()
            f.Show()
            Assert.Equal("5239-60", Ctl(Of Label)(f, "lblMeshNo2").Text)
            Assert.Equal({"5239-6040"}, Items(f))

            Dim boxes As List(Of String) = Answer_Boxes("OK", 2)
            Ctl(Of TextBox)(f, "txtMeshNo").Text = "52397041"
            Ctl(Of Button)(f, "Button6").PerformClick()
            Assert.Equal({"5239-6040"}, Items(f))
            Ctl(Of TextBox)(f, "txtMeshNo").Text = "52396041"
            Ctl(Of Button)(f, "Button6").PerformClick()
            Assert.Equal({"5239-6040", "5239-6041"}, Items(f))
            ' The 2nd-level cell 70, at the top left, then a list file with a short line.
            Dim map As PictureBox = Ctl(Of PictureBox)(f, "PictureBox1")
            Raise_Mouse(map, "OnMouseDown", map.Width * 15 \ 100, map.Height * 15 \ 100)
            Answer_File_Dialog(List_File("52396040", "1"))
            Ctl(Of Button)(f, "Button3").PerformClick()
            Assert.Equal(2, boxes.Count)
            Assert.Equal({"5239-6040", "5239-6041"}, gLoad_MeshData3)

            Ctl(Of Button)(f, "Button5").PerformClick()
            Assert.Equal({"5239-6040"}, gLoad_MeshData3)
        End Using

        ' Opened with no choice, a cell clicked and then Cancel leave no choice.
        gLoad_MeshData3 = Nothing
        File.WriteAllLines(Path.Combine(UserPath(), "RAP_Temp.BIN"), {"5239"})
        Using f As New frm_SetupMesh3()
            f.Show()
            Dim grid As PictureBox = Ctl(Of PictureBox)(f, "PictureBox2")
            Raise_Mouse(grid, "OnMouseDown", grid.Width * 14 \ 100, grid.Height * 14 \ 100)
            Assert.Equal(1, gLoad_MeshData3.Length)
            Ctl(Of Button)(f, "Button5").PerformClick()
            Assert.Null(gLoad_MeshData3)
        End Using
    End Sub
End Class
