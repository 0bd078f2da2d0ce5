Public Class StartTests
    <Fact>
    Public Sub StartsInTrialWithTheSupportFilesInTheUserFolder()
        If Directory.Exists(UserPath()) Then Directory.Delete(UserPath(), True)
        ' ExecuteAssembly makes RapFileLib.exe the entry assembly, as Get_AppPath needs.
        Dim domain As AppDomain = AppDomain.CreateDomain("RapFileLib", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.DoCallBack(AddressOf Watch_Forms)
        domain.ExecuteAssembly(Path.Combine(AppDir, "RapFileLib.exe"))
        Dim title As String = CStr(domain.GetData("title"))
        AppDomain.Unload(domain)

        Assert.EndsWith("Ver.2.10 [お試し版]", title)
        For Each name As String In {"R5000U.exe", "RapFileLib2.dll", "AMDHSPD.dll", "img_mapjapan.jpg", "img_mapjapan_MESH.jpg"}
            Assert.True(File.Exists(Path.Combine(UserPath(), name)), name)
        Next
    End Sub

    ' In the program's domain: closes the trial warning box, then keeps the main window's title
    ' and closes the main window.
    Private Shared Sub Watch_Forms()
        Dim watcher As New Threading.Thread(
            Sub()
                Dim boxClosed As Boolean = False
                Do
                    Threading.Thread.Sleep(300)
                    Dim forms() As Form = Application.OpenForms.Cast(Of Form)().ToArray()
                    For Each f As Form In forms
                        If TypeOf f Is frm_main Then
                            If boxClosed And forms.Length = 1 Then
                                AppDomain.CurrentDomain.SetData("title", f.Invoke(Function() f.Text))
                                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                Exit Sub
                            End If
                        Else
                            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                            boxClosed = True
                        End If
                    Next
                Loop
            End Sub)
        watcher.IsBackground = True
        watcher.Start()
    End Sub
End Class
