''' <summary>
''' Drives the program and its main window the way a user would. Background watchers from
''' Watch_Forms close message boxes and windows while the UI calls block. The start test runs the
''' program in a separate AppDomain, reads back the main window's title through domain data, and
''' checks the support files the program puts in the user folder. The link test puts a recording
''' xdg-open first on PATH and checks the argument it receives. The last test opens two windows from
''' the main window and checks that both are disposed once closed.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartsInTrialWithTheSupportFilesInTheUserFolder()
        ' The user folder is removed first, so every listed file has to be written by the
        ' program's own start.
        If Directory.Exists(UserPath()) Then Directory.Delete(UserPath(), True)
        ' ExecuteAssembly makes RapFileLib.exe the entry assembly, as Get_AppPath needs.
        Dim domain As AppDomain = AppDomain.CreateDomain("RapFileLib", Nothing, AppDomain.CurrentDomain.SetupInformation)
        ' This runs in the new domain before the program, so its watcher is already polling when
        ' the program's message loop takes over the thread.
        domain.DoCallBack(AddressOf Close_Box_Then_Main)
        domain.ExecuteAssembly(Path.Combine(AppDir, "RapFileLib.exe"))
        ' Close_Box_Then_Main stores the title under this key in that domain.
        Dim title As String = CStr(domain.GetData("title"))
        AppDomain.Unload(domain)

        Assert.EndsWith("Ver.2.10 [お試し版]", title)
        ' No Install runs in this test, so all five files here come from the program's start.
        For Each name As String In {"R5000U.exe", "RapFileLib2.dll", "AMDHSPD.dll", "img_mapjapan.jpg", "img_mapjapan_MESH.jpg"}
            Assert.True(File.Exists(Path.Combine(UserPath(), name)), name)
        Next
    End Sub

    <Fact>
    Public Sub LinkHandsTheMakersAddressToXdgOpen()
        ' A recording xdg-open, first on PATH.
        Dim bin As String = Path.Combine(Path.GetTempPath(), "xdg-open-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(bin)
        Dim opened As String = Path.Combine(bin, "opened.txt")
        ' The script writes its arguments to a .tmp file and then renames it, so the poll below
        ' never reads a half-written file.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > """ & opened & ".tmp"" && mv """ & opened & ".tmp"" """ & opened & """" & vbLf)
        ' The script is made executable so that the PATH lookup can run it.
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            Using f As New frm_main()
                Dim link As LinkLabel = Ctl(Of LinkLabel)(f, "LinkLabel1")
                ' OnLinkClicked is protected, so it is invoked by reflection with the label's
                ' first link.
                GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
            End Using
            ' The opener runs as a separate process, so the test waits up to 10 s for its file.
            Dim deadline As Date = Now.AddSeconds(10)
            Do Until File.Exists(opened) OrElse Now > deadline
                Threading.Thread.Sleep(100)
            Loop
            ' The opener must receive exactly one argument: the address.
            Assert.Equal({"http://www.fabrikam.example/cm/index.html"}, File.ReadAllLines(opened))
        Finally
            ' PATH is restored in Finally, so a failing assert still leaves it as it was.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Public Sub DisplayAndExtractionWindowsAreReleasedOnceClosed()
        Install()
        Dim shown As New List(Of Form)
        Watch_Forms(
            Function(forms)
                For Each f As Form In forms
                    ' Is_Shown keeps a window from being closed while it is still in its Load.
                    ' BeginInvoke closes it on its own UI thread.
                    If (TypeOf f Is frm_View OrElse TypeOf f Is frm_AreaSelect) AndAlso Is_Shown(f) AndAlso Not shown.Contains(f) Then
                        shown.Add(f)
                        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                    End If
                Next
                ' The watcher stops once both windows have been seen.
                Return shown.Count = 2
            End Function)
        ' Under Mono the main window loads again when it comes back from a dialog, with its trial
        ' warning each time.
        Using f As New frm_main()
            ' One box is answered for each time the main window loads.
            Answer_Boxes("OK", 3)
            f.Show()
            Ctl(Of Button)(f, "Button2").PerformClick()
            Ctl(Of Button)(f, "Button3").PerformClick()
        End Using
        Assert.Equal(2, shown.Count)
        ' Closing must have disposed each window.
        Assert.All(shown, Sub(w) Assert.True(w.IsDisposed))
    End Sub

    ' In the program's domain: closes the trial warning box, then keeps the main window's title
    ' and closes the main window.
    Private Shared Sub Close_Box_Then_Main()
        Dim boxClosed As Boolean = False
        Watch_Forms(
            Function(forms)
                For Each f As Form In forms
                    If TypeOf f Is frm_main Then
                        ' The main window is read only after the box is gone and it is the last
                        ' open form.
                        If boxClosed And forms.Length = 1 Then
                            ' The title is read on the window's own thread and handed back through
                            ' the domain's data.
                            AppDomain.CurrentDomain.SetData("title", f.Invoke(Function() f.Text))
                            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                            Return True
                        End If
                    Else
                        ' Any other open form is taken as the trial warning and closed.
                        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                        boxClosed = True
                    End If
                Next
                ' Returning False keeps the watcher polling.
                Return False
            End Function)
    End Sub
End Class
