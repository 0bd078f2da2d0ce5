' frm_AreaSelect and the dialogs it opens, driven through their own controls.
Public Class AreaSelectTests
    Public Sub New()
        Install()
        File.Delete(Path.Combine(UserPath(), "RapFileLib.ini"))
        gVersion_Demo = True
    End Sub

    <Fact>
    Public Sub TrialInputSetsTheDataPeriodAndBounds_AndClosingKeepsTheSettings()
        Dim ido, keido As Double
        Call New RapFileControl().Japan_To_World(35.2, 139.0, ido, keido)
        Using f As New frm_AreaSelect()
            f.Show()
            Assert.False(Ctl(Of Button)(f, "btnGo").Enabled)
            f.Load_RAP_Files({RapFile}, 1)
            Assert.True(Ctl(Of Button)(f, "btnGo").Enabled)
            Assert.Equal({#1/1/2003#, #1/1/2003#}, {gDATA_DateSt, gDATA_DateEd})
            Assert.Equal(ido, pIdoSt, 9)

            Ctl(Of TextBox)(f, "txtDir").Text = RapFile
            Ctl(Of TextBox)(f, "txtDir2").Text = "/tmp/OUT"
            Ctl(Of ComboBox)(f, "cmbOutType").SelectedIndex = 2
            Ctl(Of TextBox)(f, "txtDIdo").Text = "2"
            Ctl(Of TextBox)(f, "txtIdoSt").Text = "35.2"
            Ctl(Of Button)(f, "Button4").PerformClick()
        End Using
        Using g As New frm_AreaSelect()
            g.Show()
            Assert.Equal({RapFile, "/tmp/OUT", "2", "2"}, {Ctl(Of TextBox)(g, "txtDir").Text, Ctl(Of TextBox)(g, "txtDir2").Text,
                                                           Ctl(Of ComboBox)(g, "cmbOutType").SelectedIndex.ToString, Ctl(Of TextBox)(g, "txtDIdo").Text})
            Assert.Equal("35.2", Ctl(Of TextBox)(g, "txtIdoSt").Text)
        End Using
    End Sub

    <Fact>
    Public Sub RegisteredAreaIsSavedAndComesBackOnReopening()
        Dim table As String = Path.Combine(UserPath(), "DATA", "PARAMETER_TABLE.CSV")
        Directory.CreateDirectory(Path.GetDirectoryName(table))
        File.WriteAllText(table, "")
        glblIdoSt = "35.2" : glblIdoEd = "35.175" : glblKeidoSt = "139" : glblKeidoEd = "139.05"
        Using f As New frm_IdoKeido()
            f.Show()
            Ctl(Of TextBox)(f, "txtTitleName").Text = "Area1"
            Ctl(Of Button)(f, "Button1").PerformClick()
            Ctl(Of Button)(f, "btnGo").PerformClick()
        End Using
        Assert.True(gOk_CancelFlag)
        Assert.Equal({"Area1,35.2,35.175,139,139.05"}, File.ReadAllLines(table))
        Using g As New frm_IdoKeido()
            g.Show()
            Assert.Equal("Area1", Ctl(Of TextBox)(g, "txtTitleName").Text)
        End Using
    End Sub

    Private Shared Function Confirm_Go_Enabled(ByVal aDateSt As String, ByVal aDateEd As String, ByVal aIdoSt As String, ByVal aIdoEd As String) As Boolean
        glblSubFile = "RAP" : glblDir = RapFile : glblDir2 = "/tmp/OUT" : glblOutType = "" : glblOutTypeIdx = 0
        glblJapan2World = "" : glblDelFlag = "" : glblKeidoSt = "*" : glblKeidoEd = "*" : gtxtIdoCnt = "4" : gtxtKeidoCnt = "5"
        gDATA_DateSt = #1/1/2003# : gDATA_DateEd = #1/2/2003#
        glblDateSt = aDateSt : glblDateEd = aDateEd : glblIdoSt = aIdoSt : glblIdoEd = aIdoEd
        Using f As New frm_Kakunin()
            f.Show()
            Return Ctl(Of Button)(f, "btnGo").Enabled
        End Using
    End Function

    <Fact>
    Public Sub ConfirmationRefusesWrongDatesAndAnUpsideDownLatitudeRange()
        Assert.True(Confirm_Go_Enabled("2003/01/01", "2003/01/02", "35.2", "35.1"))
        Assert.False(Confirm_Go_Enabled("2003/01/02", "2003/01/01", "35.2", "35.1"))
        Assert.False(Confirm_Go_Enabled("2003/01/03", "2003/01/03", "35.2", "35.1"))
        Assert.False(Confirm_Go_Enabled("2003/01/01", "2003/01/02", "35.1", "35.2"))
    End Sub
End Class
