' Reads and writes the settings of RapFileLib.ini through the Win32 ANSI profile API, in the
' directory returned by Common.Get_UserPath. The System section holds a password key plus load,
' save and time-directory values. The Data section holds eleven string values. Each section has
' one reader that fills ByRef arguments and one writer that stores them, and each call rebuilds
' the path, so no state is shared and no call order is needed. Every function returns 0, or -1
' after a warning box when an exception reaches its handler.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Class clsCreateIniFile

    ''' <summary>
    ''' Used only for Get_UserPath, which every public function calls first to find the folder of
    ''' the ini file.
    ''' </summary>
    Private Common As New RapFileLib.clsComParameter

    ''' <summary>
    ''' The ANSI entry point fills the space-padded String buffer in place and returns the number of
    ''' characters copied, not counting the null. When the key or file is absent it copies lpDefault
    ''' instead.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedstring As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Creates the file, section and key as needed. A Nothing lpString would delete the key, but
    ''' the writers always pass a Trim result, which is never Nothing.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Section for the password and directory keys; DESEC_DAT below names the section of the eleven
    ''' data keys.
    ''' </summary>
    Private Const DESEC_SDF As String = "System"
    Private Const DESEC_KEY_PASSWD As String = "PasswdKey"
    Private Const DESEC_KEY_LOADDIR As String = "LoadDir"
    ''' <summary>
    ''' Maps to the key LoadType, returned as aLoadType; SAVESUBDIR likewise maps to SaveType.
    ''' </summary>
    Private Const DESEC_KEY_LOADSUBDIR As String = "LoadType"
    Private Const DESEC_KEY_SAVEDIR As String = "SaveDir"
    Private Const DESEC_KEY_SAVESUBDIR As String = "SaveType"
    Private Const DESEC_KEY_TIMEDIRTYPE As String = "TimeDirType"
    Private Const DESEC_DAT As String = "Data"
    Private Const DESEC_KEY_IDOCNT As String = "IdoCounts"
    Private Const DESEC_KEY_KEIDOCNT As String = "KeidoCounts"
    Private Const DESEC_KEY_CHECK1 As String = "Check1"
    Private Const DESEC_KEY_CHECK2 As String = "Check2"
    Private Const DESEC_KEY_DATEST As String = "DateStart"
    Private Const DESEC_KEY_DATEED As String = "DateEnd"
    Private Const DESEC_KEY_ALLAREA As String = "AllArea"
    Private Const DESEC_KEY_IDOST As String = "IdoStart"
    Private Const DESEC_KEY_IDOED As String = "IdoEnd"
    Private Const DESEC_KEY_KEIDOST As String = "KeidoStart"
    Private Const DESEC_KEY_KEIDOED As String = "KeidoEnd"

    ''' <summary>
    ''' A bare file name joined to Get_UserPath with a backslash, e.g. D:\Work gives
    ''' D:\Work\RapFileLib.ini.
    ''' </summary>
    Private Const INIFILE_NAME As String = "RapFileLib.ini"

    Public Function ReadIniPasswd_Key(ByRef aPasswd As String) As Integer
        Dim CurrentDirectory As String
        Dim cPtn As Integer
        Dim cTmp As String
        ' Get_UserPath runs before On Error is armed, so an exception from it reaches the caller
        ' instead of becoming -1.
        CurrentDirectory = Common.Get_UserPath()

        On Error GoTo Err_READ_INI
        ReadIniPasswd_Key = 0

        ' The API needs a writable buffer; 256 spaces hold at most 255 characters of value, and
        ' longer values come back cut short.
        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_SDF, DESEC_KEY_PASSWD, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        ' The API ends the value with a null and leaves the other spaces, so stripping nulls and
        ' trimming turns "abc" + null + 252 spaces into "abc". cPtn is never tested, so a missing
        ' key and an empty stored value look the same.
        cTmp = cTmp.Replace(vbNullChar, "")
        aPasswd = Trim(cTmp)

        Exit Function
Err_READ_INI:
        ' Reached only by a raised exception; a missing file is no error for the API, which just
        ' returns the default.
        ReadIniPasswd_Key = -1
        MessageBox.Show("File error '-290':" & vbCrLf & "It failed in reading " & INIFILE_NAME & " file.", "File read error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Function
    Public Function ReadIniSystem_Key(ByRef aLoadDir As String, ByRef aLoadType As String, ByRef aSaveDir As String, ByRef aSaveType As String, ByRef aTimeDirType As String) As Integer
        Dim CurrentDirectory As String
        Dim cPtn As Integer
        Dim cTmp As String
        CurrentDirectory = Common.Get_UserPath()

        On Error GoTo Err_READ_INI
        ReadIniSystem_Key = 0

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_SDF, DESEC_KEY_LOADDIR, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aLoadDir = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_SDF, DESEC_KEY_LOADSUBDIR, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aLoadType = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_SDF, DESEC_KEY_SAVEDIR, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aSaveDir = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_SDF, DESEC_KEY_SAVESUBDIR, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aSaveType = Trim(cTmp)

        cTmp = Space(256)
        ' Only TimeDirType has a non-empty default, so a missing file yields "3" here and empty
        ' strings for the other four.
        cPtn = GetPrivateProfileString(DESEC_SDF, DESEC_KEY_TIMEDIRTYPE, "3", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aTimeDirType = Trim(cTmp)

        Exit Function
Err_READ_INI:
        ReadIniSystem_Key = -1

        MessageBox.Show("File error '-290':" & vbCrLf & "It failed in reading " & INIFILE_NAME & " file.", "File read error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Function
    ''' <summary>
    ''' All eleven Data keys default to "", so callers turning these into numbers or dates must
    ''' handle "" for keys never written.
    ''' </summary>
    Public Function ReadIniData_Key(ByRef aIdoCounts As String, ByRef aKeidoCounts As String, ByRef aCheck1 As String, ByRef aCheck2 As String, _
                               ByRef aDateStart As String, ByRef aDateEnd As String, ByRef aAllArea As String, _
                               ByRef aIdoStart As String, ByRef aIdoEnd As String, ByRef aKeidoStart As String, _
                               ByRef aKeidoEnd As String) As Integer
        Dim CurrentDirectory As String
        Dim cPtn As Integer
        Dim cTmp As String
        CurrentDirectory = Common.Get_UserPath()

        On Error GoTo Err_READ_INI
        ReadIniData_Key = 0

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_IDOCNT, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aIdoCounts = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_KEIDOCNT, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aKeidoCounts = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_CHECK1, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aCheck1 = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_CHECK2, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aCheck2 = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_DATEST, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aDateStart = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_DATEED, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aDateEnd = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_ALLAREA, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aAllArea = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_IDOST, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aIdoStart = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_IDOED, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aIdoEnd = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_KEIDOST, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aKeidoStart = Trim(cTmp)

        cTmp = Space(256)
        cPtn = GetPrivateProfileString(DESEC_DAT, DESEC_KEY_KEIDOED, "", cTmp, 256, CurrentDirectory & "\" & INIFILE_NAME)
        cTmp = cTmp.Replace(vbNullChar, "")
        aKeidoEnd = Trim(cTmp)

        Exit Function

Err_READ_INI:
        ' If an exception breaks the sequence, arguments already read keep their new values and
        ' the rest keep what the caller passed.
        ReadIniData_Key = -1
        MessageBox.Show("File error '-290':" & vbCrLf & "It failed in reading " & INIFILE_NAME & " file.", "File read error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Function
    '------------------------------------------------------------------------------------
    Public Function WriteIniPasswd_Key(ByVal aPasswd As String) As Integer
        ' BunPtn gets the API result but is not tested, so only a raised exception gives -1.
        Dim BunPtn As Integer
        Dim CurrentDirectory As String
        CurrentDirectory = Common.Get_UserPath()

        On Error GoTo Err_WRITE_INI
        WriteIniPasswd_Key = 0

        BunPtn = WritePrivateProfileString(DESEC_SDF, DESEC_KEY_PASSWD, Trim(aPasswd), CurrentDirectory & "\" & INIFILE_NAME)

        Exit Function
Err_WRITE_INI:
        WriteIniPasswd_Key = -1

        MessageBox.Show("File error '-291':" & vbCrLf & "It failed in writing " & INIFILE_NAME & " file.", "File write error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Function
    ''' <summary>
    ''' Writes the keys ReadIniSystem_Key reads. The ByRef arguments are only read. Each is trimmed,
    ''' so " D:\Data " is stored as "D:\Data", and Nothing becomes an empty value.
    ''' </summary>
    Public Function WriteIniSystem_Key(ByRef aLoadDir As String, ByRef aLoadType As String, ByRef aSaveDir As String, ByRef aSaveType As String, ByRef aTimeDirType As String) As Integer
        Dim BunPtn As Integer
        Dim CurrentDirectory As String
        CurrentDirectory = Common.Get_UserPath()

        On Error GoTo Err_WRITE_INI
        WriteIniSystem_Key = 0

        ' Each key is a separate write, so an exception partway leaves earlier keys updated and
        ' later ones unchanged.
        BunPtn = WritePrivateProfileString(DESEC_SDF, DESEC_KEY_LOADDIR, Trim(aLoadDir), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_SDF, DESEC_KEY_LOADSUBDIR, Trim(aLoadType), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_SDF, DESEC_KEY_SAVEDIR, Trim(aSaveDir), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_SDF, DESEC_KEY_SAVESUBDIR, Trim(aSaveType), CurrentDirectory & "\" & INIFILE_NAME)

        ' An empty value is still a present key, so ReadIniSystem_Key then returns "" rather than
        ' its default "3".
        BunPtn = WritePrivateProfileString(DESEC_SDF, DESEC_KEY_TIMEDIRTYPE, Trim(aTimeDirType), CurrentDirectory & "\" & INIFILE_NAME)

        Exit Function
Err_WRITE_INI:
        WriteIniSystem_Key = -1

        MessageBox.Show("File error '-291':" & vbCrLf & "It failed in writing " & INIFILE_NAME & " file.", "File write error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Function
    ''' <summary>
    ''' Writes the same eleven Data keys that ReadIniData_Key reads, each as Trim of its argument,
    ''' with the same 0/-1 result.
    ''' </summary>
    Public Function WriteIniData_Key(ByRef aIdoCounts As String, ByRef aKeidoCounts As String, ByRef aCheck1 As String, ByRef aCheck2 As String, _
                               ByRef aDateStart As String, ByRef aDateEnd As String, ByRef aAllArea As String, _
                               ByRef aIdoStart As String, ByRef aIdoEnd As String, ByRef aKeidoStart As String, _
                               ByRef aKeidoEnd As String) As Integer
        Dim BunPtn As Integer
        Dim CurrentDirectory As String
        CurrentDirectory = Common.Get_UserPath()

        On Error GoTo Err_WRITE_INI
        WriteIniData_Key = 0

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_IDOCNT, Trim(aIdoCounts), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_KEIDOCNT, Trim(aKeidoCounts), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_CHECK1, Trim(aCheck1), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_CHECK2, Trim(aCheck2), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_DATEST, Trim(aDateStart), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_DATEED, Trim(aDateEnd), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_ALLAREA, Trim(aAllArea), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_IDOST, Trim(aIdoStart), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_IDOED, Trim(aIdoEnd), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_KEIDOST, Trim(aKeidoStart), CurrentDirectory & "\" & INIFILE_NAME)

        BunPtn = WritePrivateProfileString(DESEC_DAT, DESEC_KEY_KEIDOED, Trim(aKeidoEnd), CurrentDirectory & "\" & INIFILE_NAME)

        Exit Function

Err_WRITE_INI:
        WriteIniData_Key = -1

        MessageBox.Show("File error '-291':" & vbCrLf & "It failed in writing " & INIFILE_NAME & " file.", "File write error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Function

End Class
