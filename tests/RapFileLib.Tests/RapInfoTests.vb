''' <summary>
''' Checks how RapFileControl reads RAP data: the slice count and time table of a file, decoding one
''' slice to CSV, loading a decoded CSV into the grid fields, and renaming it after its date.
''' Write_Csv builds small decoded files in the user folder, so that single cases can be fed to
''' FileRead_RAP_Data. These cases are negative and unreadable cells, a latitude that is no number,
''' and datum conversion by year. Each test calls Install first so the user folder and globals are
''' in place.
''' </summary>
Public Class RapInfoTests
    ' A decoded-CSV layout as R5000U.exe writes it: 2 rows, 2 columns.
    Private Shared Function Write_Csv(ByVal aName As String, ByVal aDate As String, ByVal aRow0 As String) As String
        Dim name As String = Path.Combine(UserPath(), aName)
        ' The first line holds the date and a value. Then come the latitude start, step and count,
        ' the same three for longitude, a line of column longitudes, and the rows, each led by its
        ' latitude. aRow0 fills the first row; the second is always 4,5.
        File.WriteAllLines(name, {aDate & ",0", "Latitude,35.2", "Step,-0.008333", "Count,2",
                                  "Longitude,139", "Step,0.0125", "Count,2", ",139,139.0125",
                                  "35.2," & aRow0, "35.191667,4,5"})
        Return name
    End Function

    ' The calls frm_RapInfo's "..." and 読み込み handlers make, on slice 3.
    <Fact>
    Public Sub ReadsTheChosenSliceAsFrmRapInfoDoes()
        Install()
        Dim rap As New RapFileControl()
        Dim times(0) As String
        Assert.Equal(24, rap.Get_TimeIndex_MaxCount(RapFile))
        ' Make_Time_Data resizes times to one entry per slice.
        Assert.Equal(0, rap.Make_Time_Data(RapFile, times))
        Dim outFile As String = rap.Get_UserPath() & "\" & "RAP_Temp.CSV"

        Assert.Equal(0, rap.Read_RAP_DataFile(RapFile, outFile, 3, 0))
        ' The 0 leaves the grid uncorrected; 1 converts the datum, as the last test shows.
        rap.FileRead_RAP_Data(outFile, 0)
        Assert.Equal(0, rap.Auto_CSVFile_ReName(outFile))

        ' Rename has replaced outFile with the dated name. Backslashes become slashes so that
        ' GetFileName finds the name where the separator is the slash.
        Assert.Equal("20030101_040000.CSV", Path.GetFileName(outFile.Replace("\", "/")))
        Assert.True(File.Exists(outFile))
        Assert.Equal("2003/01/01 04:00:00", rap.gRAP_DateTime)
        Assert.Equal({139.0, 0.0125, 5.0}, {rap.gKeido_STart, rap.gKeido_Dt, rap.gKeido_Cnt})
        ' The latitude step is negative, so rows run north to south from 35.2.
        Assert.Equal({35.2, -0.008333, 4.0}, {rap.gIdo_STart, rap.gIdo_Dt, rap.gIdo_Cnt})
        Assert.Equal(2.0F, rap.gRain_Data(0, 0))
    End Sub

    <Fact>
    Public Sub DecodedFileThatCannotBeReadFailsTheRead_AndAFileWithoutSlicesIsReported()
        Install()
        ' The decoder writes nothing for a day that the trial does not decode, so the read meets
        ' the CSV already at the output path, here one whose latitude is no number.
        Dim other As String = Path.Combine(UserPath(), "J2003102.RAP")
        File.Copy(RapFile, other, True)
        Dim outFile As String = Write_Csv("RAP_Temp.CSV", "2003/01/02 01:00:00", "1,2")
        ' A latitude that is no number makes reading the CSV fail, which returns -1.
        File.WriteAllLines(outFile, File.ReadAllLines(outFile).Select(Function(l) l.Replace("Latitude,35.2", "Latitude,x")))
        Assert.Equal(-1, New RapFileControl().Read_RAP_DataFile(other, outFile, 0))

        ' frm_RapInfo's "..." on a file that holds no slice says so.
        Using f As New frm_RapInfo()
            f.Show()
            Answer_File_Dialog(outFile)
            Dim boxes As List(Of String) = Answer_Boxes("OK", 1)
            Ctl(Of Button)(f, "Button1").PerformClick()
            Assert.Equal({"読み込み処理"}, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TimeTableIsHourlyFor24SlicesAndHalfHourlyFor48()
        Install()
        Dim rap As New RapFileControl()
        Dim times(0) As String
        rap.Make_Time_Data(RapFile, times)
        Assert.Equal(24, times.Length)
        Assert.Equal({"01:00", "02:00", "00:00"}, {times(0), times(1), times(23)})

        Dim twice As String = Path.Combine(UserPath(), "J2003102.RAP")
        ' The same file twice over holds 48 slices, and the table becomes half-hourly, with 00:30
        ' first and 00:00 last.
        File.WriteAllBytes(twice, File.ReadAllBytes(RapFile).Concat(File.ReadAllBytes(RapFile)).ToArray())
        rap.Make_Time_Data(twice, times)
        Assert.Equal(48, times.Length)
        Assert.Equal({"00:30", "01:00", "00:00"}, {times(0), times(1), times(47)})
    End Sub

    <Fact>
    Public Sub NegativeCellsBecomeTheNgValueAndUnreadableCellsZero()
        Install()
        Dim rap As New RapFileControl()
        ' Row 0 is -3,x. The negative value becomes gRAP_NG_Data, the unreadable x becomes 0, and
        ' row 1 keeps 4,5.
        rap.FileRead_RAP_Data(Write_Csv("ng.CSV", "2004/01/01 01:00:00", "-3,x"), 0)
        Assert.Equal(CSng(rap.gRAP_NG_Data), rap.gRain_Data(0, 0))
        Assert.Equal(0.0F, rap.gRain_Data(0, 1))
        Assert.Equal(5.0F, rap.gRain_Data(1, 1))
    End Sub

    <Fact>
    Public Sub DatumIsConvertedForFilesOf2003AndNotOf2004()
        Install()
        Dim rap As New RapFileControl()
        Dim ido, keido As Double
        ' This is the reference result of converting the grid's first point.
        rap.Japan_To_World(35.2, 139.0, ido, keido)

        rap.FileRead_RAP_Data(Write_Csv("y2003.CSV", "2003/12/01 01:00:00", "1,2"), 1)
        ' With flag 1 a 2003 file is converted: the latitude matches Japan_To_World to 9 places,
        ' and the longitude moves away from 139.
        Assert.Equal(ido, rap.gIdo_XYData(0), 9)
        Assert.NotEqual(139.0, rap.gKeido_XYData(0))

        rap.FileRead_RAP_Data(Write_Csv("y2004.CSV", "2004/01/01 01:00:00", "1,2"), 1)
        ' The same flag on a 2004 file leaves the coordinates as written.
        Assert.Equal({35.2, 139.0}, {rap.gIdo_XYData(0), rap.gKeido_XYData(0)})
    End Sub
End Class
