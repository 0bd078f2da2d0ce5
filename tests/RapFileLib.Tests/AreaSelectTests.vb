' frm_AreaSelect and the dialogs it opens, driven through their own controls.
Public Class AreaSelectTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts in trial mode without a
    ''' saved RapFileLib.ini.
    ''' </summary>
    Public Sub New()
        Install()
        File.Delete(Path.Combine(UserPath(), "RapFileLib.ini"))
        gVersion_Demo = True
    End Sub

    <Fact>
    Public Sub TrialInputSetsTheDataPeriodAndBounds_AndClosingKeepsTheSettings()
        Dim ido, keido As Double
        ' The expected latitude comes from the same Japan_To_World conversion and is compared to 9
        ' decimal places.
        Call New RapFileControl().Japan_To_World(35.2, 139.0, ido, keido)
        Using f As New frm_AreaSelect()
            f.Show()
            Assert.False(Ctl(Of Button)(f, "btnGo").Enabled)
            f.Load_RAP_Files({RapFile}, 1)
            Assert.True(Ctl(Of Button)(f, "btnGo").Enabled)
            ' A single one-day file makes the data period start and end on the same date.
            Assert.Equal({#1/1/2003#, #1/1/2003#}, {gDATA_DateSt, gDATA_DateEd})
            Assert.Equal(ido, pIdoSt, 9)

            Ctl(Of TextBox)(f, "txtDir").Text = RapFile
            Ctl(Of TextBox)(f, "txtDir2").Text = "/tmp/OUT"
            Ctl(Of ComboBox)(f, "cmbOutType").SelectedIndex = 2
            Ctl(Of TextBox)(f, "txtDIdo").Text = "2"
            Ctl(Of TextBox)(f, "txtIdoSt").Text = "35.2"
            ' Closing through Button4 stores the entered values. The second instance below reads
            ' them back.
            Ctl(Of Button)(f, "Button4").PerformClick()
        End Using
        Using g As New frm_AreaSelect()
            g.Show()
            ' SelectedIndex is turned into a string so it fits the compared String array.
            Assert.Equal({RapFile, "/tmp/OUT", "2", "2"}, {Ctl(Of TextBox)(g, "txtDir").Text, Ctl(Of TextBox)(g, "txtDir2").Text,
                                                           Ctl(Of ComboBox)(g, "cmbOutType").SelectedIndex.ToString, Ctl(Of TextBox)(g, "txtDIdo").Text})
            Assert.Equal("35.2", Ctl(Of TextBox)(g, "txtIdoSt").Text)
        End Using
    End Sub

    <Fact>
    Public Sub RegisteredAreaIsSavedAndComesBackOnReopening()
        Dim table As String = Path.Combine(UserPath(), "DATA", "PARAMETER_TABLE.CSV")
        Directory.CreateDirectory(Path.GetDirectoryName(table))
        ' The table is emptied, so afterwards it can hold only what this test registers.
        File.WriteAllText(table, "")
        glblIdoSt = "35.2" : glblIdoEd = "35.175" : glblKeidoSt = "139" : glblKeidoEd = "139.05"
        Using f As New frm_IdoKeido()
            f.Show()
            Ctl(Of TextBox)(f, "txtTitleName").Text = "Area1"
            Ctl(Of Button)(f, "Button1").PerformClick()
            ' An area whose south lies north of its north is not added.
            Ctl(Of TextBox)(f, "txtTitleName").Text = "Area2"
            ' 35.3 would put the south above the north bound of 35.2, so Area2 is refused and the
            ' table keeps only Area1.
            Ctl(Of TextBox)(f, "txtIdoEd").Text = "35.3"
            Ctl(Of Button)(f, "Button1").PerformClick()
            Assert.Equal("緯度の設定が正しくありません。", Ctl(Of Label)(f, "lblMsg1").Text)
            Ctl(Of TextBox)(f, "txtIdoEd").Text = "35.175"
            Ctl(Of Button)(f, "btnGo").PerformClick()
        End Using
        Assert.True(gOk_CancelFlag)
        ' Each area is stored as name, latitude start, latitude end, longitude start, longitude
        ' end.
        Assert.Equal({"Area1,35.2,35.175,139,139.05"}, File.ReadAllLines(table))
        Using g As New frm_IdoKeido()
            g.Show()
            Assert.Equal("Area1", Ctl(Of TextBox)(g, "txtTitleName").Text)
        End Using
    End Sub

    ' With a block divisor, output type 2 (blocks) is confirmed.
    Private Shared Function Confirm_Go_Enabled(ByVal aDateSt As String, ByVal aDateEd As String, ByVal aIdoSt As String, ByVal aIdoEd As String,
                                               Optional ByVal aDivisor As String = "") As Boolean
        ' Every global that frm_Kakunin reads is set here, with the data period
        ' 2003/01/01–2003/01/02. Only the enabled state of btnGo is returned.
        glblSubFile = "RAP" : glblDir = RapFile : glblDir2 = "/tmp/OUT" : glblOutType = "" : glblOutTypeIdx = If(aDivisor = "", 0, 2)
        glblDIdo = aDivisor : glblDKeido = aDivisor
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
        ' The cases are, in order: a valid range; start after end; dates outside the data period;
        ' a latitude start south of its end; month 13; a block divisor of 2 with output type 2;
        ' and a divisor of 0.
        Assert.True(Confirm_Go_Enabled("2003/01/01", "2003/01/02", "35.2", "35.1"))
        Assert.False(Confirm_Go_Enabled("2003/01/02", "2003/01/01", "35.2", "35.1"))
        Assert.False(Confirm_Go_Enabled("2003/01/03", "2003/01/03", "35.2", "35.1"))
        Assert.False(Confirm_Go_Enabled("2003/01/01", "2003/01/02", "35.1", "35.2"))
        Assert.False(Confirm_Go_Enabled("2003/13/01", "2003/01/02", "35.2", "35.1"))
        Assert.True(Confirm_Go_Enabled("2003/01/01", "2003/01/02", "35.2", "35.1", "2"))
        Assert.False(Confirm_Go_Enabled("2003/01/01", "2003/01/02", "35.2", "35.1", "0"))
    End Sub

    ' frm_AreaSelect with J2003101.RAP chosen, as its "..." chooses it in the trial.
    Private Shared Function Show_Area_Select() As frm_AreaSelect
        Dim f As New frm_AreaSelect()
        f.Show()
        ' The caller owns the returned form and disposes it through Using.
        f.Load_RAP_Files({RapFile}, 1)
        Ctl(Of TextBox)(f, "txtDir").Text = RapFile
        Return f
    End Function

    <Fact>
    Public Sub LeavingTheMeshTypeTurnsTheDateAndAreaEntryBackOn()
        ' The mesh dialog is cancelled.
        Watch_Forms(
            Function(forms)
                Dim mesh As Form = forms.FirstOrDefault(Function(x) TypeOf x Is frm_SetupMesh AndAlso Is_Shown(x))
                ' BeginInvoke posts the click to the dialog's message queue, so the click runs
                ' inside the dialog's modal loop rather than from this callback.
                If mesh IsNot Nothing Then mesh.BeginInvoke(New MethodInvoker(AddressOf Ctl(Of Button)(mesh, "Button5").PerformClick))
                Return mesh IsNot Nothing
            End Function)
        Dim boxes As List(Of String) = Answer_Boxes("Yes", 1)
        Using f As frm_AreaSelect = Show_Area_Select()
            ' Index 3 opens the mesh dialog. Cancelling it asks for confirmation and leaves
            ' GroupBox2 disabled. Going back to index 0 turns both groups on again.
            Ctl(Of ComboBox)(f, "cmbOutType").SelectedIndex = 3
            Assert.Equal({"メッシュ設定キャンセル確認"}, boxes)
            Assert.False(Ctl(Of GroupBox)(f, "GroupBox2").Enabled)
            Ctl(Of ComboBox)(f, "cmbOutType").SelectedIndex = 0
            Assert.True(Ctl(Of GroupBox)(f, "GroupBox1").Enabled)
            Assert.True(Ctl(Of GroupBox)(f, "GroupBox2").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StopConfirmedDuringTheRunEndsItAsStoppedWithoutTheTimeSeries()
        Dim outDir As String = New_OutDir()
        ' 実行 is confirmed, and 中止 is pressed once the slices are being decoded.
        Dim confirmed As Boolean = False
        Watch_Forms(
            Function(forms)
                For Each f As Form In forms
                    ' confirmed makes sure btnGo of frm_Kakunin is pressed only once. The stop box
                    ' is ticked only after that and only while chkStop is visible, which is during
                    ' the run.
                    If TypeOf f Is frm_Kakunin AndAlso Is_Shown(f) AndAlso Not confirmed Then
                        confirmed = True
                        f.BeginInvoke(New MethodInvoker(AddressOf Ctl(Of Button)(f, "btnGo").PerformClick))
                    ElseIf TypeOf f Is frm_AreaSelect AndAlso confirmed AndAlso Ctl(Of CheckBox)(f, "chkStop").Visible Then
                        f.BeginInvoke(New MethodInvoker(Sub() Ctl(Of CheckBox)(f, "chkStop").Checked = True))
                        Return True
                    End If
                Next
                Return False
            End Function)
        Dim boxes As List(Of String) = Answer_Boxes("Yes", 9, "抽出変換中止")
        Using f As frm_AreaSelect = Show_Area_Select()
            Ctl(Of TextBox)(f, "txtDir2").Text = outDir
            Ctl(Of ComboBox)(f, "cmbOutType").SelectedIndex = 1
            ' The range is set to 2003/1/1 – 2003/1/1, the file's one day.
            For Each c As String In {"cmbSt1", "cmbEd1"}
                Ctl(Of ComboBox)(f, c).Text = "2003"
            Next
            For Each c As String In {"cmbSt2", "cmbSt3", "cmbEd2", "cmbEd3"}
                Ctl(Of ComboBox)(f, c).Text = "1"
            Next
            Ctl(Of TextBox)(f, "txtIdoSt").Text = "35.2" : Ctl(Of TextBox)(f, "txtIdoEd").Text = "35.175"
            Ctl(Of TextBox)(f, "txtKeidoSt").Text = "139" : Ctl(Of TextBox)(f, "txtKeidoEd").Text = "139.05"
            Ctl(Of Button)(f, "btnGo").PerformClick()
        End Using
        Assert.Equal({"削除選択", "中止確認", "抽出変換中止"}, boxes)
        ' The test passes if TIME_MATRIX\2003 is absent or holds no files starting with 35, so no
        ' per-cell time series was written after the stop.
        Assert.False(Directory.Exists(Path.Combine(outDir, "TIME_MATRIX", "2003")) AndAlso
                     Directory.GetFiles(Path.Combine(outDir, "TIME_MATRIX", "2003"), "35*").Any())
    End Sub
End Class
