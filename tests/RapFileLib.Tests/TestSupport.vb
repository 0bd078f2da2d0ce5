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

    ' Every control inside a control, nested ones included.
    Public Function Find_All(ByVal aParent As Control) As IEnumerable(Of Control)
        Return aParent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Find_All(c)))
    End Function

    ' Answers the next file dialog with a file name, through the dialog's own controls.
    Public Sub Answer_File_Dialog(ByVal aFileName As String)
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

    ' Answers the next aCount message boxes, or those up to the one captioned aLast, with the button
    ' aButton, or OK where a box has no such button, and keeps their captions in order. A box that
    ' never comes leaves the list short.
    Public Function Answer_Boxes(ByVal aButton As String, ByVal aCount As Integer, Optional ByVal aLast As String = Nothing) As List(Of String)
        Dim captions As New List(Of String)
        Dim answered As New List(Of Form)
        Dim deadline As Date = Now.AddSeconds(30)
        Watch_Forms(
            Function(forms)
                For Each f As Form In forms.Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso Not answered.Contains(x))
                    Dim buttons As Button() = f.Controls.OfType(Of Button)().ToArray()
                    Dim b As Button = If(buttons.FirstOrDefault(Function(c) c.Text = aButton), buttons.FirstOrDefault(Function(c) c.Text = "OK"))
                    If captions.Count < aCount Then
                        answered.Add(f)
                        captions.Add(f.Text)
                        f.Invoke(Sub() b.PerformClick())
                    End If
                Next
                Return captions.Count >= aCount OrElse captions.Contains(aLast) OrElse Now > deadline
            End Function)
        Return captions
    End Function

    ' Raises a mouse event of a control (OnMouseDown, OnMouseDoubleClick) for a left click at a
    ' control position.
    Public Sub Raise_Mouse(ByVal aControl As Control, ByVal aEvent As String, ByVal aX As Integer, ByVal aY As Integer)
        GetType(Control).GetMethod(aEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(aControl, {New MouseEventArgs(MouseButtons.Left, 1, aX, aY, 0)})
    End Sub

    ' True once a form has been loaded and shown, so that a click sent to it no longer lands in its
    ' Load (Mono keeps this in the form's field shown_raised).
    Public Function Is_Shown(ByVal aForm As Form) As Boolean
        Return CBool(GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(aForm))
    End Function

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
