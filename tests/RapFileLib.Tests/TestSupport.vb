''' <summary>
''' The test's own set-up: the application folder is the test's output folder, which holds what
''' the build puts into app/.
''' </summary>
Module TestSupport
    Public ReadOnly AppDir As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly RapFile As String = Path.Combine(AppDir, "J2003101.RAP")

    Public Function UserPath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MISSION", "AMEDASRAP")
    End Function

    ' An empty output folder in the user folder, after Install.
    Public Function New_OutDir() As String
        Install()
        Dim dir As String = Path.Combine(UserPath(), "OUT")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' A background thread that hands the open forms to aStep every 300 ms until aStep answers True.
    Public Sub Watch_Forms(ByVal aStep As Func(Of Form(), Boolean))
        Dim watcher As New Threading.Thread(
            Sub()
                Do
                    Threading.Thread.Sleep(300)
                Loop Until aStep(Application.OpenForms.Cast(Of Form)().ToArray())
            End Sub)
        watcher.IsBackground = True
        watcher.Start()
    End Sub

    ' A control of a form, by name, as its designer declares it.
    Public Function Ctl(Of T As Control)(ByVal aForm As Form, ByVal aName As String) As T
        Return CType(aForm.Controls.Find(aName, True)(0), T)
    End Function

    ' Sets the globals as modMain does and copies the decoder and map into the user folder, as
    ' frm_main's Load does.
    Public Sub Install()
        gAppName_String = "AMEDASRAP"
        gVersion_String = "AMEDAS DATA(RAP)抽出変換 Ver.2.10 [お試し版]"
        ComParam = New clsComParameter
        DEF_OUTPUT_DIR = ""
        gMESH_ONOFF_FLAG = True
        Directory.CreateDirectory(UserPath())
        For Each name As String In {"R5000U.exe", "RapFileLib2.dll", "img_mapjapan.jpg"}
            File.Copy(Path.Combine(AppDir, name), Path.Combine(UserPath(), name), True)
        Next
    End Sub
End Module
