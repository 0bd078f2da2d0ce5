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
    ' Answers the next file dialog with a file name, through the dialog's own controls.
    Private Shared Sub Answer_File_Dialog(ByVal aFileName As String)
        Watch_Forms(
            Function(forms)
                For Each f As Form In forms
                    Dim box As Control = Find_All(f).FirstOrDefault(Function(c) TypeOf c Is ComboBox AndAlso c.Visible AndAlso c.Enabled AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                    Dim ok As Button = Find_All(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                    If box IsNot Nothing And ok IsNot Nothing Then
                        f.Invoke(Sub()
                                     box.Text = aFileName
                                     ok.PerformClick()
                                 End Sub)
                        Return True
                    End If
                Next
                Return False
            End Function)
    End Sub

    Private Shared Function Find_All(ByVal aParent As Control) As IEnumerable(Of Control)
        Return aParent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Find_All(c)))
    End Function

    ' frm_SetupMesh shown with the shipped 1st-level codes and map, and no list loaded.
    Private Shared Function Show_Mesh_Dialog() As frm_SetupMesh
        Install()
        Directory.CreateDirectory(Path.Combine(UserPath(), "DATA"))
        File.Copy(Path.Combine(AppDir, "DATA", "PARAMETER_MESH.CSV"), Path.Combine(UserPath(), "DATA", "PARAMETER_MESH.CSV"), True)
        File.Copy(Path.Combine(AppDir, "img_mapjapan_MESH.jpg"), Path.Combine(UserPath(), "img_mapjapan_MESH.jpg"), True)
        gLoad_MeshData1 = Nothing : gLoad_MeshData2 = Nothing : gLoad_MeshData3 = Nothing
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
            Dim click As New MouseEventArgs(MouseButtons.Left, 1, 344 * 3 \ 2, 265 * 3 \ 2, 0)
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(map, {click})
            Assert.Equal("5239", Ctl(Of TextBox)(f, "txtMeshNo").Text)
            Assert.Equal({"5239"}, Ctl(Of ListBox)(f, "ListBox1").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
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
            Answer_File_Dialog(list)
            Ctl(Of Button)(f, "Button3").PerformClick()
            Assert.Equal({"5239"}, gLoad_MeshData1)
            Assert.Equal({"5239"}, Ctl(Of ListBox)(f, "ListBox1").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
        End Using
    End Sub
End Class
