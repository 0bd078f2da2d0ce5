' Builds the main menu form: on load it copies the program's files into a per-user folder under
' roaming application data, runs the license check and sets the window title. Three buttons then
' each open a modal sub-form, hiding the main window until that form closes. Copying goes through
' FileCopy_LastWriteTime, which takes its source folder from Get_AppPath and its target folder
' from Get_UserPath. The title-bar close request is discarded, so the exit button is the way to
' end the program.
Imports System
Imports System.IO

Public Class frm_main
    Dim pPassword As String = ""
    ''' <summary>
    ''' Serial-number checker, queried once on load and again by each of the three form buttons.
    ''' </summary>
    Dim SirialNumber As New SirialNumbers.clsSirialNumbers()    ' Serial Numbers
    Dim IniFile As New clsCreateIniFile
    ' *****************************************************************
    ' ｢閉じる｣の無効化
    ' *****************************************************************
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Win32 system-command message and its close code, sent by the title-bar close button,
        ' Alt+F4 and the system menu's Close item.
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Integer = &HF060

        ' ========================================================================================================
        ' 閉じるボタンを押した時の処理
        ' ========================================================================================================
        ' Syatem Menuクリック
        If m.Msg = WM_SYSCOMMAND AndAlso _
                m.WParam.ToInt32() = SC_CLOSE Then

            ' Returning without calling the base handler drops the close request, so the window
            ' stays open.
            Return
        End If

        ' Every other message keeps its default handling; without this call the form would stop
        ' painting and responding.
        MyBase.WndProc(m)
    End Sub
    '
    ' *****************************************************************
    '   メインフォーム ロード
    ' *****************************************************************
    '
    Private Sub frm_main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim pPassword As String = ""
        Dim pPath_String As String
        Dim strSql As String = ""
        Dim ret As Integer

        ' UserApp Folderにコピー....

        FileCopy_LastWriteTime("RapFileLib.ini", False)

        ' With the update flag True (executable, DLLs, license text, map images), the user copy is
        ' replaced whenever its timestamp differs from the installed one. With False (ini,
        ' database, temp and parameter files), a file is copied only when missing, so per-user
        ' edits survive restarts.
        FileCopy_LastWriteTime("licence.txt", True)

        FileCopy_LastWriteTime("R5000U.exe", True)
        FileCopy_LastWriteTime("RapFileLib2.dll", True)

        FileCopy_LastWriteTime("T4000U.dll", True)
        FileCopy_LastWriteTime("AMDHSPD.dll", True)

        FileCopy_LastWriteTime("RapFileLib.dbf", False)
        FileCopy_LastWriteTime("RAP_Temp.BIN", False)
        FileCopy_LastWriteTime("RAP_Temp.CSV", False)

        FileCopy_LastWriteTime("img_mapjapan.jpg", True)
        ' The mesh map image and, further down, the mesh parameter table are copied only when the
        ' mesh flag is set.
        If gMESH_ONOFF_FLAG = True Then FileCopy_LastWriteTime("img_mapjapan_MESH.jpg", True)

        pPath_String = Get_UserPath() + "\DATA"
        ' File.Copy does not create directories, so DATA must exist before the CSV files below are
        ' copied into it. Otherwise the copy throws inside FileCopy_LastWriteTime, is caught, and
        ' the file is left absent.
        If Directory.Exists(pPath_String) = False Then Directory.CreateDirectory(pPath_String)
        FileCopy_LastWriteTime("DATA\PARAMETER_TABLE.CSV", False)
        If gMESH_ONOFF_FLAG = True Then FileCopy_LastWriteTime("DATA\PARAMETER_MESH.CSV", False)

        '
        ' ライセンス........................
        '
        ret = SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")
        ret = -1
        gVersion_Demo = True
        If ret = 1 Then
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"
            Me.Text = gVersion_String
            ' 20190714 mod -s- (お試し版の場合、起動時に警告メッセージ表示)
            MessageBox.Show("USBライセンス・キーが確認できません。" & "(9001)" & Chr(13) & Chr(10) & "USBライセンス・キーを装着してから起動してください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & " [お試し版]となります。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "USBライセンス・キーが正しく認証されない場合は、" & Chr(13) & Chr(10) & "お手数ですがお問い合わせください。", "「ライセンス認証」", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' 20190714 mod -e-
        End If
        ' The title is set after either branch, so it always carries the version string chosen
        ' above.
        Me.Text = gVersion_String

        Me.WindowState = FormWindowState.Normal
        ' Lets pending paint messages run so the restored window draws before the load handler
        ' returns.
        Application.DoEvents()
        Exit Sub

        ' ****************************************************************************************************

        ' ****************************************************************************************************
    End Sub
    '
    ' ***************************************************************
    '   アメダス・ファイル情報　ボタンクリック
    ' ***************************************************************
    '
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim iBox As Form
        Dim i As Integer

        i = SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")
        i = -1

        ' A result of 1 counts as licensed; any other value shows an error and returns before the
        ' info form is created. Buttons 2 and 3, in contrast, only change the title and still open
        ' their forms.
        If i = 1 Then
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"

            Me.Text = gVersion_String

            Call MessageBox.Show("「お試し版」のため選択できません。", "「お試し版」", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub

        End If
        '
        ' ****************************************************************************************
        '
        Me.Text = gVersion_String
        Application.DoEvents()

        ' The main form hides while the modal form is open and is restored once ShowDialog
        ' returns.
        iBox = New frm_RapInfo()

        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Visible = False
        Application.DoEvents()

        iBox.ShowDialog()

        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        Me.Visible = True
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        iBox.Dispose()
    End Sub
    '
    ' ***************************************************************
    '   雨量データの表示　ボタンクリック
    ' ***************************************************************
    '
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim iBox As Form
        Dim i As Integer

        i = SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")
        i = -1

        ' Here a non-licensed result only changes the title; the view form opens either way.
        If i = 1 Then
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"

            Me.Text = gVersion_String
        End If
        '
        ' **************************************************************************************
        '
        Me.Text = gVersion_String
        Application.DoEvents()

        iBox = New frm_View()

        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Visible = False
        Application.DoEvents()

        iBox.ShowDialog()

        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        Me.Visible = True
        iBox.Dispose()
    End Sub
    '
    ' ***************************************************************
    '   雨量データの抽出変換　ボタンクリック
    ' ***************************************************************
    '
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim iBox As Form
        Dim i As Integer

        i = SirialNumber.Sirial_Numbers(gTyrSirialGrup, gTyrSirialNumber, "MISSION-SOFTWARE")
        i = -1

        ' As in Button2, a non-licensed result changes only the title, and the area-selection form
        ' still opens.
        If i = 1 Then
        Else
            gVersion_Demo = True
            gVersion_String = "AMEDAS DATA(RAP)抽出変換 " & gVer_String & " [お試し版]"

            Me.Text = gVersion_String
        End If
        '
        ' ************************************************************************************
        '
        Me.Text = gVersion_String
        Application.DoEvents()

        iBox = New frm_AreaSelect()

        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Visible = False
        Application.DoEvents()

        iBox.ShowDialog()

        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        Me.Visible = True
        iBox.Dispose()
    End Sub
    '
    ' ***************************************************************
    '   終了　ボタンクリック
    ' ***************************************************************
    '
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        End
    End Sub
    '
    ' ***************************************************************
    '   Applicationファイルパス
    ' ***************************************************************
    '
    Private Function Get_AppPath() As String
        ' The entry assembly's location is the installed executable, so its directory is the
        ' source for every copied file.
        Dim ap As New System.IO.FileInfo( _
            System.Reflection.Assembly.GetEntryAssembly().Location)
        Return ap.DirectoryName
    End Function
    '
    ' ***************************************************************
    '   ユーザーアプリフォルダパス
    ' ***************************************************************
    '
    Private Function Get_UserPath() As String
        Dim AppPath As String = System.Environment.GetFolderPath( _
                System.Environment.SpecialFolder.ApplicationData)
        ' The result has the form <roaming ApplicationData>\MISSION\<gAppName_String>.
        AppPath = AppPath + "\MISSION" + "\" + gAppName_String
        ' The folder is created on any call where it is missing, so callers can write into the
        ' returned path straight away.
        If Directory.Exists(AppPath) = False Then
            Directory.CreateDirectory(AppPath)
        End If
        Return AppPath.Trim
    End Function
    '
    ' ***************************************************************
    '   ファイルコピー
    ' ***************************************************************
    '
    Private Sub FileCopy_LastWriteTime(ByVal aFromToFile As String, ByVal aUpDateFlag As Boolean)
        Dim aFromFilePath As String
        Dim aToFilePath As String
        Dim localDate As DateTime
        Dim fileDate As DateTime

        Try
            ' The same relative name is joined to both roots, so "DATA\PARAMETER_TABLE.CSV" maps
            ' to the DATA subfolder on each side.
            aFromFilePath = Get_AppPath() + "\" + aFromToFile.Trim
            aToFilePath = Get_UserPath() + "\" + aFromToFile.Trim
            ' A missing target is always copied, whatever the update flag.
            If File.Exists(aToFilePath) = False Then
                File.Copy(aFromFilePath, aToFilePath, True)
            Else
                If aUpDateFlag = True Then
                    localDate = File.GetLastWriteTime(aFromFilePath)
                    fileDate = File.GetLastWriteTime(aToFilePath)
                    ' The check is for inequality, not newer-than, so an older installed file also
                    ' replaces the user copy. File.Copy keeps the source's last-write time, so
                    ' after one copy the times match and later starts skip the file.
                    If localDate <> fileDate Then
                        File.Copy(aFromFilePath, aToFilePath, True)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Exit Sub
    End Sub
    '
    ' ***************************************************************
    '   LinkLabel1 リンクをクリック：アクセス済みにする
    ' ***************************************************************
    '
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        'クリックされたことにする
        Me.LinkLabel1.LinkVisited = True
        'リンクをクリックしたようにする
        ' Mono on Unix hands a URL to no opener: there the desktop's xdg-open takes it.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", "http://www.fabrikam.example/cm/index.html")
        Else
            ' On Windows, .NET Framework's Process.Start uses shell execute by default, so the URL
            ' opens in the registered browser.
            System.Diagnostics.Process.Start("http://www.fabrikam.example/cm/index.html")
        End If
    End Sub

End Class
