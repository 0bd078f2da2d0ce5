' Gathers small desktop-app helpers: a single-instance check, file and folder pickers,
' System.IO.Path wrappers, killing processes by name or id, an overwrite prompt, a calendar check
' and wildcard deletion to the Recycle Bin. Several methods return an integer status where 0 means
' carry on and -1 means stop or failure. CallFileOpenDialog both reads and rewrites
' modComParameter.gStdDir through Get_Directory_Name, so each file dialog opens in the folder last
' picked. ShowProcessList and KillProcessList hand each kill to KillProcess and stop at the first
' one that fails.
Option Strict Off
Option Explicit On
Imports System.IO

Public Class clsComParameter


	Public Function MultiActivation() As Integer
		Dim iResult As Integer = 0

		' GetProcessesByName includes this copy, so UBound is 0 when it runs alone (one entry) and
		' 1 or more once another copy with the same process name exists.
		If UBound(Process.GetProcessesByName((Process.GetCurrentProcess.ProcessName))) > 0 Then
			MessageBox.Show("既に起動しています。", "多重起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
			' The copy already running is left alone; -1 tells this new copy to quit.
			iResult = -1
		End If

		MultiActivation = iResult

	End Function

    Public Function CallFileOpenDialog(ByRef aPath As String) As Long

        Dim fldrDialog As OpenFileDialog
        Dim myStream As Stream

        fldrDialog = New OpenFileDialog

        CallFileOpenDialog = 0
        fldrDialog.InitialDirectory = modComParameter.gStdDir
        fldrDialog.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so "All files" is preselected rather than the txt filter.
        fldrDialog.FilterIndex = 2
        fldrDialog.RestoreDirectory = True

        If fldrDialog.ShowDialog = DialogResult.OK Then


            ' The file is opened only to confirm it can be read and is closed at once; only its
            ' path goes back through aPath, and if no stream comes back aPath keeps its old value
            ' while the result stays 0.
            myStream = fldrDialog.OpenFile()
            If (myStream IsNot Nothing) Then
                aPath = fldrDialog.FileName
                myStream.Close()
                modComParameter.gStdDir = Get_Directory_Name(aPath)
            End If


        Else
            CallFileOpenDialog = -1

        End If

    End Function

    Public Function SelectFolderBrowserDialog(ByVal frmName As Form, ByRef aPath As String) As Integer
        Dim fldrDialog As FolderBrowserDialog

        fldrDialog = New FolderBrowserDialog

        SelectFolderBrowserDialog = 0
        fldrDialog.Description = "フォルダを選択して下さい。"
        fldrDialog.RootFolder = Environment.SpecialFolder.Desktop
        fldrDialog.SelectedPath = aPath
        fldrDialog.ShowNewFolderButton = True

        ' The result stays 0 on OK and on cancel, so callers tell a cancel apart by the empty
        ' aPath; a chosen path always comes back ending in a backslash.
        If fldrDialog.ShowDialog(CType(frmName, IWin32Window)) = DialogResult.OK Then

            If fldrDialog.SelectedPath.EndsWith("\") Then
                aPath = fldrDialog.SelectedPath
            Else
                aPath = CStr(fldrDialog.SelectedPath) & "\"
            End If
        Else
            aPath = ""
            SelectFolderBrowserDialog = 0

        End If

    End Function

	Public Function Get_UserPath() As String

		Dim aPath As String

		' CreateDirectory also makes any missing parent folders, such as MISSION, so callers can
		' write into the returned folder at once.
		aPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MISSION\" & modComParameter.gAppName_String

		If Directory.Exists(aPath) = False Then
			System.IO.Directory.CreateDirectory(aPath)
		End If

		Get_UserPath = Trim(aPath)

	End Function

	''' <summary>
	''' aName is the new extension, so "a.txt" with "csv" gives "a.csv".
	''' </summary>
	Public Function Change_Name(ByRef aPath As String, ByRef aName As String) As String
		Change_Name = System.IO.Path.ChangeExtension(aPath, aName)
	End Function

	Public Function Get_Directory_Name(ByRef aPath As String) As String
		Get_Directory_Name = System.IO.Path.GetDirectoryName(aPath)
	End Function

	Public Function Get_File_Name(ByRef aPath As String) As String
		Get_File_Name = System.IO.Path.GetFileName(aPath)
	End Function

	Public Function Get_File_Name_Without(ByRef aPath As String) As String
		Get_File_Name_Without = System.IO.Path.GetFileNameWithoutExtension(aPath)
	End Function

	Public Function Get_Path_Root(ByRef aPath As String) As String
		Get_Path_Root = System.IO.Path.GetPathRoot(aPath)
	End Function

	''' <summary>
	''' Returns the strings "1" or "0", not a Boolean, so callers must compare text.
	''' </summary>
	Public Function Chk_File_True(ByRef aPath As String) As String
		If System.IO.File.Exists(aPath) = True Then
			Chk_File_True = CStr(1)
		Else
			Chk_File_True = CStr(0)
		End If
	End Function

	''' <summary>
	''' Kills every process whose name matches aProcName exactly. A failed kill shows a message and
	''' ends the loop; -1 comes only from an exception raised while looping.
	''' </summary>
	Public Function ShowProcessList(ByVal aProcName As String) As Integer

		Dim allProcess As Process() = System.Diagnostics.Process.GetProcesses
		Dim p As Process

		On Error GoTo ErrorHandle

		ShowProcessList = 0

		Dim Cnt As Integer = 0

		For Each p In allProcess
			If p.ProcessName = aProcName Then
				If KillProcess(p.Id) < 0 Then
					MessageBox.Show("Deletion of an Excel process went wrong.", "Process deletion error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Function
				End If
			End If

			Cnt += 1
		Next

		Exit Function

ErrorHandle:
		ShowProcessList = -1

	End Function

	Public Function KillProcessList(ByVal aProcName As String, ByVal aPid As Integer) As Integer

		Dim allProcess As Process() = System.Diagnostics.Process.GetProcesses
		Dim p As Process

		On Error GoTo ErrorHandle

		KillProcessList = 0

		Dim Cnt As Integer = 0

		For Each p In allProcess
			' Matching processes are killed except the one with id aPid, so the caller can keep
			' one instance alive.
			If p.ProcessName = aProcName And p.Id <> aPid Then
				If KillProcess(p.Id) < 0 Then
					MessageBox.Show("Deletion of an Excel process went wrong.", "Process deletion error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Function
				End If
			End If

			Cnt += 1
		Next

		Exit Function

ErrorHandle:
		KillProcessList = -1

	End Function

	Public Function KillProcess(ByVal aProcId As Integer) As Integer

		Dim p As Process

		On Error GoTo ErrorHandle

		KillProcess = 0

		' GetProcessById throws if no process has that id, and Kill throws if the process cannot
		' be ended; both fall to ErrorHandle and return -1.
		p = Process.GetProcessById(aProcId)
		p.Kill()

		Exit Function

ErrorHandle:
		KillProcess = -1

	End Function

	Public Function SearchSameFileName(ByVal aFileName As String) As Integer
		Dim WRK As String

		SearchSameFileName = 0

		If System.IO.File.Exists(aFileName) = True Then '同一ファイルチェック

			WRK = Get_File_Name(aFileName)

			' The result stays 0 when no file exists or the user agrees to overwrite; it becomes
			' -1 only on No, after a notice that nothing was saved.
			If MessageBox.Show("同名のファイル(" & Trim(WRK) & ")が存在します。" & vbCrLf _
																	& "上書きしますか？", _
																	"", _
																	MessageBoxButtons.YesNo, _
																	MessageBoxIcon.Question) = DialogResult.No Then

				MessageBox.Show("ファイル(" & Trim(WRK) & ")は保存されませんでした。", _
													"", _
													MessageBoxButtons.OK, _
													MessageBoxIcon.Information)
				SearchSameFileName = -1
				Exit Function
			Else
			End If
		Else
		End If

	End Function

	Public Function IsDate(ByVal iYear As Integer, ByVal iMonth As Integer, ByVal iDay As Integer) As Boolean
        Dim iDays As Integer

        ' Year and month are range-checked first because DaysInMonth throws outside 1–9999 and
        ' 1–12. For example, day 31 in month 4 fails because DaysInMonth returns 30.
        If DateTime.MinValue.Year > iYear OrElse iYear > DateTime.MaxValue.Year Then
            Return False
        End If
        If DateTime.MinValue.Month > iMonth OrElse iMonth > DateTime.MaxValue.Month Then
            Return False
        End If

        iDays = DateTime.DaysInMonth(iYear, iMonth)

        If DateTime.MinValue.Day > iDay OrElse iDay > iDays Then
            Return False
        End If

        Return True

    End Function

	Public Function Delete_FileAll(ByVal aFilePath As String, ByVal aFileType As String) As Boolean

		Dim aFile As String

		Try
			'（"*.txt"と指定されたファイルの文字列部分に含まれ文字列部分にワイルドカード文字を含められます)
			For Each aFile In System.IO.Directory.GetFiles( _
			   aFilePath.Trim(), aFileType.Trim())
				' Because of UICancelOption.DoNothing, cancelling an error dialog throws nothing.
				' DoEvents lets the form repaint between deletions.
				My.Computer.FileSystem.DeleteFile( _
							 aFile, _
							 FileIO.UIOption.OnlyErrorDialogs, _
							 FileIO.RecycleOption.SendToRecycleBin, _
							 FileIO.UICancelOption.DoNothing)
				System.Windows.Forms.Application.DoEvents()
			Next aFile
		Catch ex As Exception
			' Any exception, such as a missing folder, gives False, but files deleted before it
			' stay in the Recycle Bin.
			Delete_FileAll = False
			Exit Function
		End Try

		Delete_FileAll = True

	End Function

End Class
