''' <summary>
''' Tests that the viewer form loads a rap file, reports its time range and redraws the picture box
''' for a chosen time slice, either replacing or overlaying the earlier drawing. Slices are chosen
''' by setting shared gVIEW globals before calling Show_RainData. Results are checked by counting
''' pixels of given colours in the picture box bitmap.
''' </summary>
Public Class ViewTests
    ''' <summary>
    ''' Scans every pixel of the PictureBox1 image and counts those whose ARGB value equals the
    ''' colour, so zero means that colour was not drawn.
    ''' </summary>
    Private Shared Function Count_Pixels(ByVal aForm As frm_View, ByVal aColor As Color) As Integer
        Dim map As Bitmap = CType(CType(aForm.Controls("PictureBox1"), PictureBox).Image, Bitmap)
        Dim n As Integer = 0
        For x As Integer = 0 To map.Width - 1
            For y As Integer = 0 To map.Height - 1
                If map.GetPixel(x, y).ToArgb() = aColor.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>
    ''' Show_RainData is called only after the globals are set, since it is given no arguments; the
    ''' test expects aAppend 0 to clear the old drawing and 1 to keep it.
    ''' </summary>
    Private Shared Sub Show_Slice(ByVal aForm As frm_View, ByVal aDateTime As String, ByVal aBoxSize As Double, ByVal aAppend As Integer)
        gVIEW_SET_DateTime = aDateTime
        gVIEW_BoxSize = aBoxSize
        gVIEW_AppendData = aAppend
        aForm.Show_RainData()
    End Sub

    <Fact>
    Public Sub DrawsTheRainOfTheChosenSliceNewOrOverOldDrawing()
        Install()
        Using f As New frm_View()
            f.Show()
            f.Load_RapFile(RapFile)
            Assert.Equal("2003/01/01 01:00:00", gVIEW_DateTimeSt)
            Assert.Equal("2003/01/02 00:00:00", gVIEW_DateTimeEd)
            ' Loading alone must draw neither yellow nor lime rain.
            Assert.Equal(0, Count_Pixels(f, Color.Yellow) + Count_Pixels(f, Color.Lime))

            ' 06:00 holds 3 and 6 mm (lime and yellow), 01:00 holds 0.5 and 1 mm (blue and lime).
            Show_Slice(f, "2003/01/01 06:00:00", 5.0, 0)
            Assert.True(Count_Pixels(f, Color.Yellow) > 0)
            Show_Slice(f, "2003/01/01 01:00:00", 1.0, 0)
            ' With append 0, the yellow from 06:00 is gone.
            Assert.Equal(0, Count_Pixels(f, Color.Yellow))
            Assert.True(Count_Pixels(f, Color.Blue) > 0)

            Show_Slice(f, "2003/01/01 06:00:00", 5.0, 0)
            ' With append 1, the yellow from 06:00 stays while the blue from 01:00 is added.
            Show_Slice(f, "2003/01/01 01:00:00", 1.0, 1)
            Assert.True(Count_Pixels(f, Color.Yellow) > 0)
            Assert.True(Count_Pixels(f, Color.Blue) > 0)
        End Using
    End Sub
End Class
