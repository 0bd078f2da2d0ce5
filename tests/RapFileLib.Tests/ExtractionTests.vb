' The calls frm_AreaSelect's 実行 (btnGo_Click) makes on each decoded slice of J2003101.RAP.
' Slice 5 (06:00) rows, north to south: 3,6,0,3,6 / 6,0,3,6,0 / 0,3,6,0,3 / 3,6,0,3,-1.
Public Class ExtractionTests
    ''' <summary>
    ''' New_OutDir runs Install and empties the OUT folder, so each test starts with no matrices or
    ''' series left from an earlier test.
    ''' </summary>
    Private ReadOnly OutDir As String = New_OutDir()
    Private ReadOnly rap As New RapFileControl()

    Public Sub New()
        ' The asserted coordinates are the grid's own values, with this flag off: 35.2 less one
        ' step of 0.008333 gives 35.191667.
        rap.gJapan2World = False
    End Sub

    ' Decodes a slice into the output folder and renames it, as 実行 does.
    Private Function Load_Slice(ByVal aSlice As Integer) As String
        Dim name As String = OutDir & "\J2003101.CSV"
        ' Slice n is hour n+1 of the 24-slice file, so slice 5 is 06:00 and slice 4 is 05:00.
        rap.Read_RAP_DataFile(RapFile, name, aSlice, 0)
        ' The rename updates name itself. For slice 5 the returned path is
        ' OutDir\20030101_060000.CSV, and the DATA_MATRIX and time files take their names from it.
        rap.Auto_CSVFile_ReName(name)
        Return name
    End Function

    Private Function Lines(ByVal aPath As String) As String()
        ' Paths are taken relative to OutDir and written with forward slashes.
        Return File.ReadAllLines(Path.Combine(OutDir, aPath))
    End Function

    <Fact>
    Public Sub MatrixOfATypedAreaPerSlice_AndNoneWithoutItsDatedFolder()
        Dim csv As String = Load_Slice(5)
        ' Each bound picks the cell it falls in. 35.19 lies between rows 35.191667 and 35.183334
        ' and picks the first, while 35.18 picks the second. 139.01 and 139.03 pick columns 139.0
        ' and 139.025, which gives the 2 × 3 block 6,0,3 / 0,3,6.
        Assert.Equal(0, rap.Get_Aria_RainData0(csv, 35.19, 139.01, 35.18, 139.03, 0, "0"))
        Assert.Equal({"2003/01/01 06:00:00,0", "初期緯度,35.1916670", "格子間隔,-0.0083330", "格子数  ,2",
                      "初期経度,139.0000000", "格子間隔,0.0125000", "格子数  ,3", ",139.0000000,139.0125000,139.0250000",
                      "35.1916670,6,0,3", "35.1833340,0,3,6"}, Lines("DATA_MATRIX/2003/01/01/20030101_060000.CSV"))

        ' A file where the folder DATA_MATRIX should be: the slice keeps its data.
        Directory.Delete(Path.Combine(OutDir, "DATA_MATRIX"), True)
        File.WriteAllText(Path.Combine(OutDir, "DATA_MATRIX"), "")
        ' The slice is read before the failing call, so the last assert can show it is unchanged.
        Dim slice() As String = Lines("20030101_060000.CSV")
        ' -2 comes back when the dated folder cannot be made, because a file already has that
        ' name.
        Assert.Equal(-2, rap.Get_Aria_RainData0(csv, 35.19, 139.01, 35.18, 139.03, 0, "0"))
        Assert.Equal(slice, Lines("20030101_060000.CSV"))
    End Sub

    <Fact>
    Public Sub RangeTakesBoundsWithinATolerance_AndAllOfTheGridBeyondIt()
        Dim csv As String = Load_Slice(5)
        ' A bound within a billionth of a degree of a cell edge is taken as that edge. So
        ' 35.183334 + 5e-10 still picks row 35.183334, and 139.025 − 5e-10 picks column 139.025,
        ' giving rows 1–2 by columns 1–2.
        rap.Get_Aria_RainData0(csv, 35.191667, 139.0125, 35.183334 + 0.0000000005, 139.025 - 0.0000000005, 0, "0")
        Dim m() As String = Lines("DATA_MATRIX/2003/01/01/20030101_060000.CSV")
        Assert.Equal({"格子数  ,2", "格子数  ,2"}, {m(3), m(6)})
        Assert.Equal({"35.1916670,0,3", "35.1833340,3,6"}, m.Skip(8).ToArray())

        ' Bounds wider than the data clip to the full 4 × 5 grid, whose last row ends in the -1
        ' the slice holds there.
        rap.Get_Aria_RainData0(csv, 40, 130, 30, 150, 0, "0")
        m = Lines("DATA_MATRIX/2003/01/01/20030101_060000.CSV")
        Assert.Equal({"格子数  ,4", "格子数  ,5"}, {m(3), m(6)})
        Assert.Equal("35.1750010,3,6,0,3,-1", m(11))
    End Sub

    <Fact>
    Public Sub TimeSeriesPerCell()
        ' Slice 4 is read before slice 5, so the series has its 05:00 line before its 06:00 line.
        For slice As Integer = 4 To 5
            rap.Get_Aria_RainData1A(Load_Slice(slice), 35.2, 139.0, 35.191667, 139.0125, 1, "0")
        Next
        ' The conversion splits the series into one file per cell, named by latitude and longitude
        ' to seven decimals.
        Assert.Equal(0, rap.Get_Aria_RainData1A_TIME(OutDir & "\TEMP.CSV", 35.2, 139.0, 35.191667, 139.0125, 1, "0"))
        Assert.Equal({",,35.2000000,35.2000000", ",,139.0000000,139.0125000", "2003/01/01,05:00:00,2.5,5", "2003/01/01,06:00:00,3,6"},
                     Lines("TIME_MATRIX/2003/2003_35_2000000.CSV"))
        Assert.Equal({"2003/01/01,05:00:00,5", "2003/01/01,06:00:00,6"}, Lines("TIME_MATRIX/2003/35.1916670_139.0000000.CSV"))
    End Sub

    <Fact>
    Public Sub TimeSeriesPerLatitudeAndPerLongitude()
        Dim csv As String = Load_Slice(5)
        ' 1B writes one file per latitude into TIME_IDO, and 1C one per longitude into TIME_KEIDO.
        ' Each file is named by year and coordinate with the point as an underscore, so 35.2
        ' becomes 2003_35_2000000.
        rap.Get_Aria_RainData1B(csv, 35.2, 139.0, 35.191667, 139.0125, 1, "1")
        rap.Get_Aria_RainData1C(csv, 35.2, 139.0, 35.191667, 139.0125, 1, "2")
        Assert.Equal({",,35.2000000,35.2000000", ",,139.0000000,139.0125000", "2003/01/01,06:00:00,3,6"}, Lines("TIME_IDO/2003/2003_35_2000000.CSV"))
        Assert.Equal({",,35.2000000,35.1916670", ",,139.0125000,139.0125000", "2003/01/01,06:00:00,6,0"}, Lines("TIME_KEIDO/2003/2003_139_0125000.CSV"))

        ' The time conversion splits each file into one file per cell, and fails where a file of
        ' the area is missing.
        Assert.Equal(0, rap.Get_Aria_RainData1B_TIME(csv, 35.2, 139.0, 35.191667, 139.0125, 1, "1"))
        Assert.Equal(0, rap.Get_Aria_RainData1C_TIME(csv, 35.2, 139.0, 35.191667, 139.0125, 1, "2"))
        Assert.Equal({"2003/01/01,06:00:00,6"}, Lines("TIME_IDO/2003/35.2000000_139.0125000.CSV"))
        Assert.Equal({"2003/01/01,06:00:00,0"}, Lines("TIME_KEIDO/2003/35.1916670_139.0125000.CSV"))
        ' Over the whole grid, the area takes in rows and columns whose series were never written
        ' by the calls above, which covered only two rows and two columns.
        Assert.Equal(-1, rap.Get_Aria_RainData1B_TIME(csv, 40, 130, 30, 150, 1, "1"))
        Assert.Equal(-1, rap.Get_Aria_RainData1C_TIME(csv, 40, 130, 30, 150, 1, "2"))
    End Sub

    <Fact>
    Public Sub BlocksOfTheTypedDivisions()
        ' Blocks of 2 rows by 3 columns over the 4 × 5 grid give 2 × 2 = 4 files. The last column
        ' block holds only columns 3 and 4.
        rap.gDIdoCnt = 2
        rap.gDKeidoCnt = 3
        rap.Get_Aria_RainData2(Load_Slice(5), 40, 130, 30, 150, 2, "0")
        Assert.Equal(4, Directory.GetFiles(Path.Combine(OutDir, "DATA_MESH80")).Length)
        ' A block's file is named by its top-left cell, and its values run row by row: 0,3 then
        ' 3,-1.
        Assert.Equal({",,35.1833340,35.1833340,35.1750010,35.1750010", ",,139.0375000,139.0500000,139.0375000,139.0500000", "2003/01/01,06:00:00,0,3,3,-1"},
                     Lines("DATA_MESH80/35.1833340_139.0375000.CSV"))
    End Sub

    <Fact>
    Public Sub RenameLeavesAFileThatHasItsNameOrNoReadableFirstLine()
        Dim csv As String = Load_Slice(5)
        ' A file already named for its date is left as it is and still reports success. Its 12
        ' lines are 8 header lines and 4 rows.
        Assert.Equal(0, rap.Auto_CSVFile_ReName(csv))
        Assert.Equal(12, Lines("20030101_060000.CSV").Length)
        Dim empty As String = OutDir & "\EMPTY.CSV"
        File.WriteAllText(Path.Combine(OutDir, "EMPTY.CSV"), "")
        ' With no first line to take a date from, the call fails and leaves the file in place.
        Assert.Equal(-1, rap.Auto_CSVFile_ReName(empty))
        Assert.True(File.Exists(Path.Combine(OutDir, "EMPTY.CSV")))
    End Sub

    <Fact>
    Public Sub KeptSliceFileMovesUnderItsDate()
        Dim csv As String = Load_Slice(5)
        ' The file moves into year/month/day folders beside it and leaves the output folder
        ' itself.
        Assert.Equal(0, rap.Move_File_Data(csv))
        Assert.True(File.Exists(Path.Combine(OutDir, "2003/01/01/20030101_060000.CSV")))
        Assert.False(File.Exists(Path.Combine(OutDir, "20030101_060000.CSV")))
    End Sub
End Class
