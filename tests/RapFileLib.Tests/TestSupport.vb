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

    ' Sets the globals as modMain does and copies the decoder and map into the user folder, as
    ' frm_main's Load does.
    Public Sub Install()
        gAppName_String = "AMEDASRAP"
        gVersion_String = "AMEDAS DATA(RAP)抽出変換 Ver.2.10 [お試し版]"
        ComParam = New clsComParameter
        Directory.CreateDirectory(UserPath())
        For Each name As String In {"R5000U.exe", "RapFileLib2.dll", "img_mapjapan.jpg"}
            File.Copy(Path.Combine(AppDir, name), Path.Combine(UserPath(), name), True)
        Next
    End Sub
End Module
