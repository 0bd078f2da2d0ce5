Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports AMDHSPD

''' <summary>
''' Holds one loaded grid at a time in public fields that callers read and change directly. The
''' readers overwrite them and the output methods read them directly, without locking, so a second
''' read between two output calls changes what the later call writes.
''' </summary>
Public Class RapFileControl
    ' RAP File Read
    <DllImport("RapFileLib2.dll", EntryPoint:="Read_RAP_File", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True)> _
    Public Shared Function Read_RAP_File(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef aInFile As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef aOutFile As String, ByVal aHourIndex As Integer) As Integer
    End Function

    ' RAP File TimeIndex数の取得
    <DllImport("RapFileLib2.dll", EntryPoint:="Get_TimeIndex_Count", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True)> _
    Public Shared Function Get_TimeIndex_Count(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef aInFile As String) As Integer
    End Function

    ''' <summary>
    ''' Replacement for any negative rain value met while FileRead_RAP_Data parses the grid. It is
    ''' -1 by default, so missing or invalid cells stay recognisable as negative values in the
    ''' written files.
    ''' </summary>
    Public gRAP_NG_Data As Double

    ''' <summary>
    ''' Date and time of the grid as yyyy/MM/dd HH:mm:ss, rebuilt from the first field of the
    ''' decoded file. The three fields below are cut from it at offsets 0, 5 and 8. The output
    ''' methods turn its space into a comma so that the date and the time fill two separate CSV
    ''' columns.
    ''' </summary>
    Public gRAP_DateTime As String
    ''' <summary>
    ''' Zero-padded year, month and day text. They name the dated output folders and the per-row
    ''' file prefixes, and both readers join the year and month into the number that decides the
    ''' datum shift.
    ''' </summary>
    Public gRAP_DateYYYY As String
    Public gRAP_DateMMMM As String
    Public gRAP_DateDDDD As String


    ''' <summary>
    ''' Number of time indices the native library reports for the last input, stored by
    ''' Make_Time_Data. A value of 48 selects half-hour labels; any other count selects hourly
    ''' labels.
    ''' </summary>
    Public gHourIndex_MaxCnt As Integer

    ''' <summary>
    ''' One HH:mm label per time index. Make_Time_Data replaces the whole array through its ByRef
    ''' parameter each time Read_RAP_DataFile runs.
    ''' </summary>
    Public gRAP_TimeTable() As String

    '--- 途中でいじられるRAPデータ
    Public gKeido_STart As Double
    Public gKeido_Dt As Double
    Public gKeido_Cnt As Integer

    Public gIdo_STart As Double
    Public gIdo_Dt As Double
    Public gIdo_Cnt As Integer

    ''' <summary>
    ''' Longitude of each grid column, read from the axis line of the decoded file. The range
    ''' searches assume it rises from west to east, because they stop at the first column east of
    ''' the bound. Its upper bound equals gKeido_Cnt, so the array has one slot more than the column
    ''' count.
    ''' </summary>
    Public gKeido_XYData() As Double    '--- 経度の格子点データ
    ''' <summary>
    ''' Latitude of each grid row, read from the first field of every data line. The range searches
    ''' assume it falls from north to south, because they stop at the first row south of the bound.
    ''' </summary>
    Public gIdo_XYData() As Double      '--- 緯度の格子点データ

    ''' <summary>
    ''' Rain value per cell, indexed (latitude row, longitude column) to match the two axis arrays.
    ''' Each full read replaces the whole array, with bounds equal to the header counts.
    ''' </summary>
    Public gRain_Data(,) As Single

    Public gOutPut_Type As Integer

    ''' <summary>
    ''' When True, both readers may shift the axes from the Japanese datum to the world datum.
    ''' FileRead_RAP_Data also needs its flag argument set to 1 before it shifts anything.
    ''' </summary>
    Public gJapan2World As Boolean

    ''' <summary>
    ''' Zero puts dated folders under the plain year. Any other value adds the prefix O_ to the year
    ''' folder, both in the matrix output of Get_Aria_RainData0 and in Move_File_Data.
    ''' </summary>
    Public gOKINAWA_FLAG As Integer

    '--- どの程度のメッシュ間隔で分割するか
    Public gDIdoCnt As Integer
    ''' <summary>
    ''' Block height and width in grid cells for the block outputs: the box is split into blocks of
    ''' gDIdoCnt rows by gDKeidoCnt columns, one file per block. Get_Aria_RainData3 resets both to
    ''' 80 before it splits.
    ''' </summary>
    Public gDKeidoCnt As Integer

    '--- MESH用パラメータ
    Public gIdo_XYData_MESH() As Double      '--- 緯度の格子点データ
    ''' <summary>
    ''' Cell-centre latitudes, running north to south, and longitudes, running west to east, of the
    ''' fixed mesh. Make_IdoKeido_Mesh fills them and Get_Aria_RainData3 reads them.
    ''' </summary>
    Public gKeido_XYData_MESH() As Double    '--- 経度の格子点データ

    ''' <summary>
    ''' Cells of the fixed mesh along latitude and longitude. Over the 48 to 20 degree and 118 to
    ''' 150 degree spans used by Make_IdoKeido_Mesh and Convert_Mesh1, 3360 rows give 120 per degree
    ''' and 2560 columns give 80 per degree, so an 80-cell block spans 2/3 degree north to south and
    ''' 1 degree east to west.
    ''' </summary>
    Public gIdo_Cnt_MESH As Integer
    Public gKeido_Cnt_MESH As Integer

    ''' <summary>
    ''' Unsigned cell size of the mesh, the span divided by the count: 28/3360 = 1/120 degree of
    ''' latitude and 32/2560 = 1/80 degree of longitude with the defaults.
    ''' </summary>
    Public gIdo_Delta_MESH As Double
    Public gKeido_Delta_MESH As Double

    ''' <summary>
    ''' Signed step between neighbouring mesh centres, taken from the first two entries. It is
    ''' negative for latitude because that axis runs north to south, and positive for longitude.
    ''' </summary>
    Public gIdo_Dt_MESH As Double
    Public gKeido_Dt_MESH As Double

    ''' <summary>
    ''' Edges of the mesh block being written, set for each written block from its first and last
    ''' mesh centres, each shifted by half a signed step.
    ''' </summary>
    Public gIdoDataSt_DEF_MESH1 As Double
    Public gIdoDataEd_DEF_MESH1 As Double
    Public gKeidoDataSt_DEF_MESH1 As Double
    Public gKeidoDataEd_DEF_MESH1 As Double

    ''' <summary>
    ''' Centre of the mesh cell being written. It is stored here before Find_Mesh_DataIndex looks up
    ''' the raw cell that contains it; the MESH2 and MESH3 pairs serve the same step in the other
    ''' two mesh types and keep the last cell looked up.
    ''' </summary>
    Public gIdoDataCenter_MESH1 As Double
    Public gKeidoDataCenter_MESH1 As Double

    Public gIdoDataCenter_MESH2 As Double
    Public gKeidoDataCenter_MESH2 As Double

    Public gIdoDataCenter_MESH3 As Double
    Public gKeidoDataCenter_MESH3 As Double

    ''' <summary>
    ''' Sets the defaults that the other methods rely on. Make_IdoKeido_Mesh sizes and fills the
    ''' mesh axes from the two mesh counts set here, so any change to those counts must come before
    ''' it runs.
    ''' </summary>
    Public Sub New()
        gRAP_NG_Data = -1.0# '--- 補正する場合

        gRAP_DateTime = ""
        gRAP_DateYYYY = ""
        gRAP_DateMMMM = ""
        gRAP_DateDDDD = ""

        gHourIndex_MaxCnt = 0


        gKeido_STart = 0.0#
        gKeido_Dt = 0.0#
        gKeido_Cnt = 0

        gIdo_STart = 0.0#
        gIdo_Dt = 0.0#
        gIdo_Cnt = 0

        gOutPut_Type = 0 '--- 0:アスキー

        ' On by default, so Read_RAP_DataFile asks FileRead_RAP_Data to shift the axes of grids
        ' dated 2003 or earlier.
        gJapan2World = True

        gOKINAWA_FLAG = 0

        '--- meshデータの緯度、経度方向の分割数
        gDIdoCnt = 80
        gDKeidoCnt = 80

        ' With 3360 and 2560, an 80-cell block is exactly 2/3 by 1 degree, and the four-digit
        ' codes from Convert_Mesh1 count in whole blocks. Other counts change the size a block
        ' covers, although the blocks stay 80 cells.
        gIdo_Cnt_MESH = 3360
        gKeido_Cnt_MESH = 2560

        gIdo_Delta_MESH = 0.0#
        gKeido_Delta_MESH = 0.0#

        gIdo_Dt_MESH = 0.0#
        gKeido_Dt_MESH = 0.0#
    End Sub

    ' RAPファイルの読み込み
    Public Function Read_RAP_DataFile(ByVal aInFile As String, _
                                      ByVal aOutFile As String, _
                                      ByVal aHourIndex As Integer, _
                                      Optional ByVal aInfoFlag As Integer = 0) As Integer
        ' Returns 0 when decoding, the time table and the grid read all succeed. It returns -1 at
        ' once when the input file is missing, and -1 after finishing when the time table or the
        ' read fails. It also returns -1, with an error box, for any exception, including a
        ' decoder that cannot be started.
        Dim vRet As Integer = 0
        Dim vInFile As String
        Dim vOutFile As String

        Try
            vInFile = aInFile
            vOutFile = aOutFile
            '--- RAP解凍モジュールを実行する
            If File.Exists(vInFile) = False Then
                Return -1
            End If

            ' The command file in the per-user folder from Get_UserPath is rewritten on every
            ' call. The executable in that same folder is started right afterwards without
            ' arguments.
            Dim vFileName As String = Me.Get_UserPath() + "\cmdrap.txt"
            ' The writer is created before the inner Try, so a command file that cannot be opened
            ' goes straight to the outer Catch and the method returns -1.
            Dim oSw As New StreamWriter(vFileName, False, Encoding.GetEncoding(932)) '--- ShiftJIS
            Try
                ' The input path, the output path and the hour index each go on their own line,
                ' trimmed, in that order.
                oSw.WriteLine(vInFile.Trim)
                oSw.WriteLine(vOutFile.Trim)
                oSw.WriteLine(aHourIndex.ToString.Trim)

                ' Closing and disposing here and again in Finally does no harm, because a
                ' StreamWriter accepts repeated Dispose calls; the Finally covers a WriteLine that
                ' throws.
                oSw.Close()
                oSw.Dispose()
            Finally
                If oSw IsNot Nothing Then oSw.Dispose()
            End Try


            ' Runs pending window messages while this long call stays on the UI thread. Other UI
            ' events can therefore run in the middle of the call.
            Application.DoEvents()

            Dim vExeFileName As String = Me.Get_UserPath() + "\R5000U.exe"

            ' The platform's separator lets the decoder find RapFileLib2.dll beside itself.
            Dim p As Process = Process.Start(vExeFileName.Replace("\"c, Path.DirectorySeparatorChar))

            ' Blocking until the decoder exits means the output file is complete before it is
            ' parsed below. A decoder that never exits keeps this call waiting.
            p.WaitForExit()
            Application.DoEvents()


            '--- min 時間リストを作る
            vInFile = aInFile
            ' The time table is built from the raw input file, not the decoded one, through the
            ' native count. A failure here marks the result as -1, but the grid is still read.
            If Me.Make_Time_Data(vInFile, gRAP_TimeTable) <> 0 Then
                vRet = -1
            End If

            Application.DoEvents()

            '--- RAPファイル
            vOutFile = aOutFile
            ' Passing 1 lets FileRead_RAP_Data convert the axes. Passing 0 leaves them in the
            ' file's datum even when the field is True. A decoded file that cannot be read fails
            ' the call.
            If gJapan2World = True Then
                If Me.FileRead_RAP_Data(vOutFile, 1) < 0 Then vRet = -1
            Else
                If Me.FileRead_RAP_Data(vOutFile, 0) < 0 Then vRet = -1
            End If

        Catch ex As Exception
            ' Any exception from the command file, the decoder start or the parsers is reported in
            ' a modal error box, and the method returns -1.
            MessageBox.Show(ex.Message, "読み込み処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

        Return vRet
    End Function

    ' RAPファイルのTimeIDX数を取得する
    Public Function Get_TimeIndex_MaxCount(ByVal aInFile As String) As Integer
        ' The native call marshals the string by reference as a VB string. Because aInFile is
        ' passed ByVal here, any change the library makes reaches only this local copy. The same
        ' native count drives Make_Time_Data.
        Return Get_TimeIndex_Count(aInFile)
    End Function

    ' ファイル名をタイムスタンプ付きにする
    Public Function Auto_CSVFile_ReName(ByRef aFileName As String) As Integer
        Dim vRet As Integer = 0
        Dim vOrg_Path As String = ""
        Dim vStrips() As String
        Dim sLine As String
        Dim vNewFileName As String

        Dim vRead As StreamReader
        Dim vDirName As String


        Try
            vRead = New StreamReader(aFileName, Encoding.GetEncoding(932)) '--- ShiftJIS

            '--- ヘッダを読む
            sLine = vRead.ReadLine() '--- 先頭行

            '--- ファイル名
            vStrips = sLine.Split(","c)
            ' Only the text before the first comma names the file; a first line without commas
            ' uses the whole line.
            vOrg_Path = vStrips(0).Trim

            vOrg_Path = vOrg_Path.Replace(":", "")
            vOrg_Path = vOrg_Path.Replace("/", "")
            vOrg_Path = vOrg_Path.Replace(" ", "_") + ".CSV"

            vRead.Close()
        Catch ex As Exception
            vRet = -1
            If vRead IsNot Nothing Then vRead.Close()
        End Try
        vRead = Nothing

        vDirName = Me.Get_Directory_Name(aFileName)
        vNewFileName = vDirName.Trim + "\" + vOrg_Path

        ' A file whose first line cannot be read keeps its name.
        If vRet = 0 And File.Exists(aFileName) Then
            ' File.Move throws when the target exists, so an earlier file with the same name is
            ' deleted first, unless it is this very file.
            If File.Exists(vNewFileName) And vNewFileName <> aFileName Then
                File.Delete(vNewFileName)

                Application.DoEvents()
            End If

            File.Move(aFileName, vNewFileName) '--- ファイル名を変更する

            ' The caller's variable changes only after the move has succeeded, so on -1 it still
            ' holds the old path.
            aFileName = vNewFileName
        Else
            vRet = -1
        End If

        Return vRet
    End Function

    ' RAPファイルのヘッダー部だけ読み込む
    Public Function FileRead_RAP_HeaderData(ByVal aFileName As String) As Integer
        Dim vRet As Integer = 0
        Dim vRead As StreamReader
        Dim vStrips() As String
        Dim sLine As String

        Dim i As Integer
        Dim vDate_YYYY As Double

        ' Opened outside any Try, so a missing or locked file throws to the caller instead of
        ' returning an error code.
        vRead = New StreamReader(aFileName, Encoding.GetEncoding(932)) '--- ShiftJIS
        Application.DoEvents()
        Try
            '--- ヘッダを読む
            sLine = vRead.ReadLine() '--- 先頭行
            '--- 日付取得
            vStrips = sLine.Split(","c)
            ' CDate parses the first field and the fixed pattern rebuilds it, so 2003/7/1 1:00
            ' becomes 2003/07/01 01:00:00, and the cuts below give 2003, 07 and 01.
            Me.gRAP_DateTime = String.Format("{0:yyyy/MM/dd HH:mm:ss}", CDate(vStrips(0).Trim)).Trim
            Me.gRAP_DateYYYY = Me.gRAP_DateTime.Substring(0, 4)
            Me.gRAP_DateMMMM = Me.gRAP_DateTime.Substring(5, 2)
            Me.gRAP_DateDDDD = Me.gRAP_DateTime.Substring(8, 2)

            sLine = vRead.ReadLine() '--- 2行目
            vStrips = sLine.Split(","c)
            Me.gIdo_STart = CDbl(vStrips(1).Trim)

            sLine = vRead.ReadLine() '--- 3行目
            vStrips = sLine.Split(","c)
            Me.gIdo_Dt = CDbl(vStrips(1).Trim)

            sLine = vRead.ReadLine() '--- 4行目
            vStrips = sLine.Split(","c)
            Me.gIdo_Cnt = CInt(vStrips(1).Trim)


            sLine = vRead.ReadLine() '--- 5行目
            vStrips = sLine.Split(","c)
            Me.gKeido_STart = CDbl(vStrips(1).Trim)

            sLine = vRead.ReadLine() '--- 6行目
            vStrips = sLine.Split(","c)
            Me.gKeido_Dt = CDbl(vStrips(1).Trim)

            sLine = vRead.ReadLine() '--- 7行目
            vStrips = sLine.Split(","c)
            Me.gKeido_Cnt = CInt(vStrips(1).Trim)

            '--- 領域を確保するためのリサイズ
            ReDim gKeido_XYData(Me.gKeido_Cnt)
            ' An upper bound equal to the count gives count + 1 slots, so an axis line with
            ' exactly count values after its empty first field fits.
            ReDim gIdo_XYData(Me.gIdo_Cnt)

        Catch ex As Exception
            ' The axis arrays are resized only after all seven header lines parse. A failed header
            ' therefore leaves the fields parsed before the failure changed, while the arrays from
            ' the previous read stay as they were.
            vRet = -1
            '--- 最後に閉じる
            vRead.Close()
            vRead = Nothing

            Return vRet
        End Try

        Try
            sLine = vRead.ReadLine()
            vStrips = sLine.Split(","c)

            ' Starts at 1 because the first field of the axis line is the empty corner cell. A
            ' line with more values than there are slots throws, and the method returns -2.
            For i = 1 To vStrips.Length - 1
                Me.gKeido_XYData(i - 1) = CDbl(vStrips(i).Trim)
            Next i

            i = 0
            ' Rows are read until the end of the file, not up to gIdo_Cnt. Only each row's first
            ' field, its latitude, is kept; the rain values after it are skipped.
            While vRead.Peek() <> -1 '--- 全部読み込めたら0が読み込まれる
                sLine = vRead.ReadLine()
                vStrips = sLine.Split(","c)
                Me.gIdo_XYData(i) = CDbl(vStrips(0).Trim)

                i = i + 1

                Application.DoEvents()
            End While
        Catch ex As Exception
            ' An axis failure returns -2 with the arrays already resized and only partly filled
            ' with this file's values.
            vRet = -2
            '--- 最後に閉じる
            vRead.Close()
            vRead = Nothing

            Return vRet

        End Try
        vRead.Close()
        vRead = Nothing

        If gJapan2World = True Then
            Try
                ' The year and the two-digit month are joined into one number. July 2003 gives
                ' 2003.07 and December 2003 gives 2003.12, both at most 2003.5, while January 2004
                ' gives 2004.01. Grids dated 2003 or earlier are therefore shifted and later ones
                ' are left alone.
                vDate_YYYY = CDbl(Me.gRAP_DateYYYY.Trim + "." + Me.gRAP_DateMMMM.Trim)

                If vDate_YYYY <= 2003.5 Then
                    Dim ido As Double
                    Dim keido As Double
                    ' Each latitude is shifted paired with the first longitude, then each
                    ' longitude with the first latitude. Because this loop runs first, the
                    ' longitude loop pairs with an already shifted latitude. Shifting each axis
                    ' along one edge keeps one value per row and per column, so the grid stays a
                    ' rectangle.
                    For i = 0 To Me.gIdo_Cnt - 1
                        Me.Japan_To_World(Me.gIdo_XYData(i), Me.gKeido_XYData(0), ido, keido)
                        Me.gIdo_XYData(i) = ido

                        Application.DoEvents()
                    Next i

                    For i = 0 To Me.gKeido_Cnt - 1
                        Me.Japan_To_World(Me.gIdo_XYData(0), Me.gKeido_XYData(i), ido, keido)
                        Me.gKeido_XYData(i) = keido

                        Application.DoEvents()
                    Next i
                End If
            Catch ex As Exception
                vRet = -3
            End Try
        End If

        sLine = Nothing
        vStrips = Nothing
        Return vRet
    End Function

    ' RAPファイルの読み込み（本体処理）
    Public Function FileRead_RAP_Data(ByVal aFileName As String, Optional ByVal aJapan2WorldFlag As Integer = 0) As Integer
        ' Parses a whole decoded file into the date fields, both axes and gRain_Data, using the
        ' same line layout as FileRead_RAP_HeaderData. Returns 0, -1 when the header or the axis
        ' line cannot be parsed, and -3 when the datum shift fails. A file that cannot be read, or
        ' a data row whose latitude field is not a number, throws to the caller.
        Dim vRet As Integer = 0

        Dim vStrips() As String
        Dim sLine As String

        Dim i As Integer, j As Integer

        Dim vDate_YYYY As Double

        Dim vRapDataS() As String
        Dim vRapDataIdx As Long = 0

        ' The whole file is held in memory so that lines can be taken by position. ReadAllLines
        ' sits outside any Try, so its errors go to the caller.
        vRapDataS = File.ReadAllLines(aFileName, Encoding.GetEncoding(932))
        vRapDataIdx = 0

        Application.DoEvents()
        Try
            '--- ヘッダを読む
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            '--- 先頭行
            vStrips = sLine.Split(","c)
            '--- 日付取得
            Me.gRAP_DateTime = String.Format("{0:yyyy/MM/dd HH:mm:ss}", CDate(vStrips(0).Trim)).Trim
            Me.gRAP_DateYYYY = Me.gRAP_DateTime.Substring(0, 4)
            Me.gRAP_DateMMMM = Me.gRAP_DateTime.Substring(5, 2)
            Me.gRAP_DateDDDD = Me.gRAP_DateTime.Substring(8, 2)

            '--- 2行目
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)
            Me.gIdo_STart = CDbl(vStrips(1).Trim)

            '--- 3行目
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)
            Me.gIdo_Dt = CDbl(vStrips(1).Trim)

            '--- 4行目
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)
            Me.gIdo_Cnt = CInt(vStrips(1).Trim)

            '--- 5行目
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)
            Me.gKeido_STart = CDbl(vStrips(1).Trim)

            '--- 6行目
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)
            Me.gKeido_Dt = CDbl(vStrips(1).Trim)

            '--- 7行目
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)
            Me.gKeido_Cnt = CInt(vStrips(1).Trim)

            '--- 領域を確保するためのリサイズ
            ReDim Me.gRain_Data(Me.gIdo_Cnt, Me.gKeido_Cnt)
            ' Bounds equal to the counts leave one spare row and one spare column. A file with
            ' more rows or columns than its header states throws in the row loop below.
            ReDim gKeido_XYData(Me.gKeido_Cnt)
            ReDim gIdo_XYData(Me.gIdo_Cnt)
        Catch ex As Exception
            ' A header failure returns before the ReDim lines run, so gRain_Data and both axes
            ' from the previous read stay untouched.
            vRet = -1
            sLine = Nothing
            vStrips = Nothing
            vRapDataS = Nothing

            Return vRet
        End Try

        Try
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1
            vStrips = sLine.Split(","c)

            ' Same corner-cell rule as in FileRead_RAP_HeaderData: field 0 of the axis line is
            ' empty and the longitudes start at field 1.
            For i = 1 To vStrips.Length - 1
                Me.gKeido_XYData(i - 1) = CDbl(vStrips(i).Trim)
            Next i
        Catch ex As Exception
            ' An axis failure returns -1 after the arrays were already resized, so the previous
            ' grid is gone and the new one is still empty.
            vRet = -1
            sLine = Nothing
            vStrips = Nothing
            vRapDataS = Nothing

            Return vRet
        End Try

        ' Every remaining line, in file order, is taken as a grid row, with no check against
        ' gIdo_Cnt; the row index i follows the line order.
        i = 0
        While vRapDataS.Length <> vRapDataIdx '--- 全行を読み込むまで
            sLine = vRapDataS(vRapDataIdx)
            vRapDataIdx = vRapDataIdx + 1

            vStrips = sLine.Split(","c)
            Me.gIdo_XYData(i) = CDbl(vStrips(0).Trim)

            For j = 1 To vStrips.Length - 1
                Try
                    ' Cells are stored as Single. A negative value such as -3 is replaced by
                    ' gRAP_NG_Data, so with the default it becomes -1. A field that is not a
                    ' number, such as an empty one, becomes 0, and the rest of the row is still
                    ' read.
                    Me.gRain_Data(i, j - 1) = CDbl(vStrips(j).Trim)
                    If Me.gRain_Data(i, j - 1) < 0 Then
                        Me.gRain_Data(i, j - 1) = Me.gRAP_NG_Data
                    End If

                Catch ex As Exception
                    Me.gRain_Data(i, j - 1) = 0.0#
                End Try
            Next j

            i = i + 1
            Application.DoEvents()
        End While

        sLine = Nothing
        vStrips = Nothing
        vRapDataS = Nothing

        If gJapan2World = True And aJapan2WorldFlag = 1 Then
            Try
                ' Same 2003-or-earlier test and the same edge-wise shift as in
                ' FileRead_RAP_HeaderData, applied only when both gJapan2World and the flag
                ' argument ask for it.
                vDate_YYYY = CDbl(Me.gRAP_DateYYYY.Trim + "." + Me.gRAP_DateMMMM.Trim)

                If vDate_YYYY <= 2003.5 Then
                    Dim ido As Double
                    Dim keido As Double
                    For i = 0 To Me.gIdo_Cnt - 1
                        Me.Japan_To_World(Me.gIdo_XYData(i), Me.gKeido_XYData(0), ido, keido)
                        Me.gIdo_XYData(i) = ido

                        Application.DoEvents()
                    Next i

                    For i = 0 To Me.gKeido_Cnt - 1
                        Me.Japan_To_World(Me.gIdo_XYData(0), Me.gKeido_XYData(i), ido, keido)
                        Me.gKeido_XYData(i) = keido

                        Application.DoEvents()
                    Next i
                End If
            Catch ex As Exception
                vRet = -3
            End Try
        End If

        Application.DoEvents()
        Return vRet
    End Function

    ' 雨量データをファイルに書き出す
    Public Function FileWrite_RAP_Data(ByVal aOutFileName As String, _
                                       ByVal aIdo_Start As Double, _
                                       ByVal aKeido_Start As Double, _
                                       ByVal aIdo_End As Double, _
                                       ByVal aKeido_End As Double) As Integer
        ' Writes the cells inside a latitude/longitude box in the same layout the readers parse,
        ' so FileRead_RAP_Data can read the result back. aIdo_Start is the northern edge and
        ' aIdo_End the southern one; aKeido_Start is the western edge and aKeido_End the eastern
        ' one. Returns 0, -1 when the range or its copy fails, and -2 when writing fails; an empty
        ' file name only checks the range.
        Dim vRet As Integer = 0
        Dim i As Integer, j As Integer
        Dim vRainData(,) As Double
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer
        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer
        Dim vKeido_Cnt As Integer

        Try
            '--- index探し
            vIdo_Idx_Start = 0
            ' Scans from the northern row and keeps the last row still at or north of aIdo_Start.
            ' With rows 36.0, 35.9, 35.8, 35.7 and aIdo_Start 35.85, it keeps row 1 (35.9) and
            ' stops at 35.8. If even the first row lies south of the bound, the start stays 0.
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            ' Same scan for the southern edge, with a 1e-9 allowance so that an edge equal to a
            ' row latitude after rounding still includes that row; aIdo_End 35.7 gives row 3 in
            ' the example above. When the first row already lies south of the edge, the end stays
            ' at the last row.
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            ' Columns run west to east, so the scan keeps the last column at or west of
            ' aKeido_Start. With 139.0, 139.1, 139.2, 139.3 and a start of 139.15, it keeps column
            ' 1.
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                ' Eastern edge with the same allowance: 139.2 keeps column 2, so the example box
                ' spans columns 1 to 2, two cells wide.
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            ' The counts are inclusive, so rows 1 to 3 give 3. They go into the header lines
            ' written below, so they must match the rows and columns the loops write.
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

            ' The copy reads every cell of the range from gRain_Data. An index outside the grid
            ' fails here and returns -1 before any file is deleted or written.
            ReDim vRainData(vIdo_Cnt - 1, vKeido_Cnt - 1)

            For i = vIdo_Idx_Start To vIdo_Idx_End
                For j = vKeido_Idx_Start To vKeido_Idx_End
                    vRainData(i - vIdo_Idx_Start, j - vKeido_Idx_Start) = Me.gRain_Data(i, j)
                Next
                Application.DoEvents()
            Next i
        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        ' An empty name ends here with 0, after only the range check.
        If aOutFileName.Trim = "" Then
            Return vRet
        End If

        Try
            ' A file that cannot be deleted is ignored here; the writer below then overwrites it
            ' or fails with -2.
            File.Delete(aOutFileName)
            Application.DoEvents()
        Catch ex As Exception
        End Try

        '--- ファイル出力を行う
        Dim vStream As StreamWriter
        Try
            vStream = New StreamWriter(aOutFileName, False, System.Text.Encoding.Default) '--- ShiftJIS

            ' The date line ends with ,0 so that its first field is the date, as the readers
            ' expect. The six header lines that follow keep their label in field 0 and their value
            ' in field 1.
            vStream.WriteLine(Me.gRAP_DateTime.Trim + ",0")

            ' The header starts at the first row and column written.
            vStream.WriteLine("初期緯度," + String.Format("{0:###0.######0}", Me.gIdo_XYData(vIdo_Idx_Start)).Trim)
            ' Spacings are copied unchanged from the source header, because the box keeps the
            ' grid's cell size.
            vStream.WriteLine("格子間隔," + String.Format("{0:###0.######0}", Me.gIdo_Dt).Trim)
            ' The counts describe the written box, not the source grid, so a reader of this file
            ' sizes its arrays to the box.
            vStream.WriteLine("格子数  ," + vIdo_Cnt.ToString.Trim)

            vStream.WriteLine("初期経度," + String.Format("{0:###0.######0}", Me.gKeido_XYData(vKeido_Idx_Start)).Trim)
            vStream.WriteLine("格子間隔," + String.Format("{0:###0.######0}", Me.gKeido_Dt).Trim)
            vStream.WriteLine("格子数  ," + vKeido_Cnt.ToString.Trim)

            ' Axis line: an empty corner field, then one longitude per written column, in the same
            ' pattern as every coordinate in the file.
            For j = vKeido_Idx_Start To vKeido_Idx_End
                vStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim)
            Next j

            vStream.WriteLine("")

            ' Each row starts with its latitude, followed by one rain value per column. The values
            ' use their default text form, and the coordinates use the fixed pattern.
            For i = vIdo_Idx_Start To vIdo_Idx_End
                vStream.Write(String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Trim)
                For j = vKeido_Idx_Start To vKeido_Idx_End
                    vStream.Write("," + Me.gRain_Data(i, j).ToString.Trim)
                Next j

                vStream.WriteLine("")
                Application.DoEvents()
            Next i
        Catch ex As Exception
            vRet = -2

            ' The partly written file is released; a second failure while closing is ignored.
            Try
                If vStream IsNot Nothing Then vStream.Close()
            Catch exx As Exception
            End Try
            vStream = Nothing
            Return vRet
        End Try

        vStream.Close()
        vStream = Nothing

        Return vRet
    End Function


    ''' <summary>
    ''' Fills aTimeTable with one HH:mm label per time index the native library reports for aInFile.
    ''' A count of 48 labels half-hour steps from 00:30, so the last label is 00:00 (00:30 plus 47 ×
    ''' 30 minutes). A count of 24, or any other count, labels hourly steps from 01:00, and 24 again
    ''' ends at 00:00. Today's date only anchors the arithmetic and is not kept. Returns -1 when the
    ''' labels fail; a count of 0 leaves an empty table, which fails at its first entry.
    ''' </summary>
    Public Function Make_Time_Data(ByVal aInFile As String, ByRef aTimeTable() As String) As Integer
        Dim vStTime As DateTime = DateTime.Now
        Dim vStDate As String
        Dim vDt As Integer
        Dim vRet As Integer = 0
        Dim i As Integer
        Try
            Me.gHourIndex_MaxCnt = Get_TimeIndex_Count(aInFile) '--- １時間単位か30分単位か60分単位か恐らく数種類選択できる
            ' The ReDim through the ByRef parameter replaces the caller's array, which is
            ' gRAP_TimeTable when Read_RAP_DataFile is the caller.
            ReDim aTimeTable(Me.gHourIndex_MaxCnt - 1)
            vDt = 60

            vStDate = String.Format("{0:yyyy/MM/dd}", vStTime)
            vStTime = CDate(vStDate + " 01:00:00") '--- 1:00 開始
            If Me.gHourIndex_MaxCnt = 48 Then

                vDt = 30
                vStTime = CDate(vStDate + " 00:30:00")
            ElseIf Me.gHourIndex_MaxCnt = 24 Then
                vDt = 60
                vStTime = CDate(vStDate + " 01:00:00")
            End If

            '----
            aTimeTable(0) = String.Format("{0:HH:mm}", vStTime)
            For i = 1 To Me.gHourIndex_MaxCnt - 1
                vStTime = vStTime.AddMinutes(vDt)

                aTimeTable(i) = String.Format("{0:HH:mm}", vStTime)

            Next i
        Catch ex As Exception
            vRet = -1
        End Try

        vStDate = Nothing

        Return vRet
    End Function


    '--- 指定エリアの雨量データを求める 全時間データ
    Public Function Get_Aria_RainData0(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                      ByVal aKeido_Start As Double, _
                                      ByVal aIdo_End As Double, _
                                      ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Writes the cells inside the box in one of three layouts chosen by aOutType. Type 0
        ' writes a dated matrix in the readers' layout. Type 1 appends one line per cell to a
        ' per-point file. Type 2 splits the box into blocks of gDIdoCnt by gDKeidoCnt cells and
        ' appends one row to each block file. Folders are placed beside aFileName, and the box
        ' edges follow FileWrite_RAP_Data. Returns -1 for a failed range search, -2 for a failed
        ' folder or write, and 0 otherwise, including for other type values, which write nothing.
        Dim vRet As Integer = 0
        Dim vStream As StreamWriter

        Dim i As Integer, j As Integer, k As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer
        Dim vKeido_Cnt As Integer
        Dim vDirName As String

        Dim vSearch_DateTime As String

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            ' Unlike in FileWrite_RAP_Data, the end defaults to row 0 here, so when even the first
            ' row lies south of aIdo_End, the end index is 0. The longitude end below defaults to
            ' 0 in the same way.
            vIdo_Idx_End = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        '--- １時間データを出力する
        If aFileName.Trim = "" Then
            Return vRet
        End If

        If aOutType = 0 Then
            '--- In Data ファイル名を変更する．
            Try
                '--- 新しいファイル名の作成
                vDirName = Me.Get_Directory_Name(aFileName) + "\DATA_MATRIX"

                vSearch_DateTime = Me.Get_File_Name(aFileName)

                If gOKINAWA_FLAG = 0 Then
                    vDirName = vDirName + "\" + Me.gRAP_DateYYYY.Trim
                Else
                    vDirName = vDirName + "\O_" + Me.gRAP_DateYYYY.Trim
                End If
                ' Matrix files go to DATA_MATRIX\year\month\day beside the input, and each missing
                ' level is created in turn.
                If Directory.Exists(vDirName) = False Then
                    System.IO.Directory.CreateDirectory(vDirName)
                End If

                vDirName = vDirName + "\" + Me.gRAP_DateMMMM.Trim

                If Directory.Exists(vDirName) = False Then
                    System.IO.Directory.CreateDirectory(vDirName)
                End If

                vDirName = vDirName + "\" + Me.gRAP_DateDDDD.Trim

                If Directory.Exists(vDirName) = False Then
                    System.IO.Directory.CreateDirectory(vDirName)
                End If
                ' The matrix keeps the input's own file name inside the day folder, so writing the
                ' same input twice overwrites the earlier matrix.
                aFileName = vDirName + "\" + vSearch_DateTime.Trim

                Application.DoEvents()
            Catch ex As Exception
                ' Without its dated folder the matrix is not written, so the input keeps its data.
                vRet = -2
                Return vRet
            End Try
            Try
                vStream = New StreamWriter(aFileName, False, System.Text.Encoding.Default) '--- ShiftJIS

                ' Same seven header lines and axis line as in FileWrite_RAP_Data, so
                ' FileRead_RAP_Data can read the matrix back.
                vStream.WriteLine(Me.gRAP_DateTime.Trim + ",0")

                ' The header starts at the first row and column written.
                vStream.WriteLine("初期緯度," + String.Format("{0:###0.######0}", Me.gIdo_XYData(vIdo_Idx_Start)).Trim)
                vStream.WriteLine("格子間隔," + String.Format("{0:###0.######0}", Me.gIdo_Dt).Trim)
                vStream.WriteLine("格子数  ," + vIdo_Cnt.ToString.Trim)

                vStream.WriteLine("初期経度," + String.Format("{0:###0.######0}", Me.gKeido_XYData(vKeido_Idx_Start)).Trim)
                vStream.WriteLine("格子間隔," + String.Format("{0:###0.######0}", Me.gKeido_Dt).Trim)
                vStream.WriteLine("格子数  ," + vKeido_Cnt.ToString.Trim)

                For j = vKeido_Idx_Start To vKeido_Idx_End
                    vStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim)
                Next j

                vStream.WriteLine("")

                For i = vIdo_Idx_Start To vIdo_Idx_End
                    vStream.Write(String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Trim)
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vStream.Write("," + Me.gRain_Data(i, j).ToString.Trim)
                    Next j

                    vStream.WriteLine("")

                    Application.DoEvents()
                    ' A stop request ends the row loop early. The file is closed with the rows
                    ' written so far, and the method still returns 0.
                    If modComParameter.gEXEC_Stop_Flag = True Then
                        Exit For
                    End If

                Next i

                vStream.Close()
                vStream = Nothing
            Catch ex As Exception
                vRet = -2
                ' The partly written file is released; a second failure while closing is ignored.
                Try
                    If vStream IsNot Nothing Then vStream.Close()
                Catch exx As Exception
                End Try
                Return vRet
            End Try

        ElseIf aOutType = 1 Then

            ' The space in the stored date becomes a comma, so 2003/07/01 01:00:00 fills two
            ' columns, date and time, in every appended line.
            Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
            Dim vWriteStrS() As String
            Dim vOutFileName As String
            Try
                '--- 発生時刻ファイルの出力
                For i = vIdo_Idx_Start To vIdo_Idx_End

                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        ' One file per grid point, named by its latitude and longitude, in a
                        ' TIME_MATRIX folder beside the input. This branch does not create that
                        ' folder, so if it is missing the first open throws and the method returns
                        ' -2.
                        vWriteStrS = New String() {Me.Get_Directory_Name(aFileName).Trim, "\TIME_MATRIX\", _
                                                     String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Trim, _
                                                     "_", _
                                                     String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim, _
                                                     ".CSV"}

                        vOutFileName = String.Concat(vWriteStrS)

                        ' The file is opened in append mode and closed for each cell, so each call
                        ' adds one dated line to each point's file and earlier lines stay.
                        vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード

                        vStream.WriteLine(vDate + "," + Me.gRain_Data(i, j).ToString.Trim)

                        vStream.Close()

                    Next j

                    If modComParameter.gEXEC_Stop_Flag = True Then
                        ' A stop request ends the method after a complete row of points and
                        ' returns 0, the same result as a full run.
                        Exit Function
                    End If

                    Application.DoEvents()
                Next i


            Catch ex As Exception
                vRet = -2
                Return vRet
            End Try

        ElseIf aOutType = 2 Then


            '--- CSVファイルをメッシュに分割して出力する
            Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
            Dim vWriteStrS() As String
            Dim vOutFileName As String

            Dim vDiridoCnt As Integer
            Dim vDirkeidoCnt As Integer
            Dim vBaseRootPath As String = "C:\"

            ' Block counts round up: 170 columns with gDKeidoCnt 80 give Int(2.125) = 2, plus 1
            ' for the remaining 10, so three blocks of 80, 80 and 10 columns.
            vDirkeidoCnt = Int(vKeido_Cnt / gDKeidoCnt)
            If vKeido_Cnt Mod gDKeidoCnt > 0 Then vDirkeidoCnt = vDirkeidoCnt + 1
            vDiridoCnt = Int(vIdo_Cnt / gDIdoCnt)
            If vIdo_Cnt Mod gDIdoCnt > 0 Then vDiridoCnt = vDiridoCnt + 1

            Dim vIdoStart As Integer
            Dim vIdoEnd As Integer

            Dim vKeidoStart As Integer
            Dim vKeidoEnd As Integer

            vIdoStart = vIdo_Idx_Start
            vIdoEnd = vIdo_Idx_End

            vKeidoStart = vKeido_Idx_Start
            vKeidoEnd = vKeido_Idx_End

            vIdo_Idx_Start = vIdoStart
            For k = 0 To vDiridoCnt - 1
                ' Each block starts gDIdoCnt rows after the previous one, and the last is cut at
                ' the range end. With rows 100 to 269, the blocks are 100-179, 180-259 and
                ' 260-269, the last only 10 rows high.
                vIdo_Cnt = gDIdoCnt
                vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
                If vIdo_Idx_End > vIdoEnd Then
                    vIdo_Cnt = vIdoEnd - vIdo_Idx_Start + 1
                    vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
                End If


                vKeido_Idx_Start = vKeidoStart
                For j = 0 To vDirkeidoCnt - 1
                    vKeido_Cnt = gDKeidoCnt
                    vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                    If vKeido_Idx_End > vKeidoEnd Then
                        vKeido_Cnt = vKeidoEnd - vKeido_Idx_Start + 1
                        vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                    End If


                    '--- 格納先ディレクトリ
                    vBaseRootPath = "C:\"
                    Try
                        ' The C:\ fallback is used only if reading the directory of aFileName
                        ' throws.
                        vBaseRootPath = Me.Get_Directory_Name(aFileName)
                    Catch ex As Exception

                    End Try

                    Try
                        ' Each block file is named by the latitude and longitude of its first cell
                        ' and sits in DATA_MESH80 beside the input. This branch does not create
                        ' that folder. Later calls over the same box find the same names and
                        ' append to them.
                        vWriteStrS = New String() {vBaseRootPath, "\DATA_MESH80\", _
                                                     String.Format("{0:###0.######0}", Me.gIdo_XYData(vIdo_Idx_Start)).Trim, _
                                                     "_", _
                                                     String.Format("{0:###0.######0}", Me.gKeido_XYData(vKeido_Idx_Start)).Trim, _
                                                     ".CSV"}

                        vOutFileName = String.Concat(vWriteStrS)

                        ' The two header rows are written only when the block file is new. Later
                        ' calls append data rows alone, which line up with the header as long as
                        ' the block covers the same cells.
                        If File.Exists(vOutFileName) = True Then
                            vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                        Else
                            vStream = New StreamWriter(vOutFileName, False, System.Text.Encoding.Default) '--- False: 新規作成モード

                            ' A new file gets two header rows: two empty leading columns, then the
                            ' latitude of every cell, then a row with the longitude of every cell.
                            ' They follow the same row-by-row order as the values below, so column
                            ' k of each header row describes column k of each data row.
                            vStream.Write(",")
                            For m As Integer = vIdo_Idx_Start To vIdo_Idx_End
                                For n As Integer = vKeido_Idx_Start To vKeido_Idx_End
                                    vStream.Write("," + String.Format("{0:###0.######0}", Me.gIdo_XYData(m)).Trim)
                                Next
                            Next
                            vStream.WriteLine("")

                            vStream.Write(",")
                            For m As Integer = vIdo_Idx_Start To vIdo_Idx_End
                                For n As Integer = vKeido_Idx_Start To vKeido_Idx_End
                                    vStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData(n)).Trim)
                                Next
                            Next
                            vStream.WriteLine("")
                        End If

                        ' Each call appends one row: date and time in the first two columns, then
                        ' one value per cell of the block, row by row.
                        vStream.Write(vDate)
                        For m As Integer = vIdo_Idx_Start To vIdo_Idx_End
                            For n As Integer = vKeido_Idx_Start To vKeido_Idx_End
                                vStream.Write("," + Me.gRain_Data(m, n).ToString.Trim)
                            Next
                        Next
                        vStream.WriteLine("")
                        Application.DoEvents()

                        vStream.Close()
                    Catch ex As Exception
                        vRet = -2
                        Return vRet
                    End Try

                    ' Moving by the full block width after a short last block does no harm,
                    ' because that block ends the loop.
                    vKeido_Idx_Start = vKeido_Idx_Start + gDKeidoCnt

                    ' A stop request ends the method after the current block file is closed and
                    ' returns 0.
                    If modComParameter.gEXEC_Stop_Flag = True Then
                        Exit Function
                    End If
                Next j
                vIdo_Idx_Start = vIdo_Idx_Start + gDIdoCnt
            Next k

        End If
        vStream = Nothing

        Return vRet
    End Function

    '--- 時間紋描き込み
    Public Function Get_Aria_RainData1A(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                       ByVal aKeido_Start As Double, _
                                       ByVal aIdo_End As Double, _
                                       ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Appends one dated row for each latitude row of the box to a file for that latitude under
        ' TIME_MATRIX\year beside the input. A new file first gets a row with the latitude
        ' repeated once per column and a row with each column's longitude, both after two empty
        ' columns, so the later rows of date, time and values line up under them. Returns -1 for a
        ' failed range search, -2 for a failed write, and 0 otherwise, including after a stop.
        Dim vRet As Integer = 0

        Dim i As Integer, j As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer

        Dim vKeido_Cnt As Integer

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1
        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vBase_Path As String
        vBase_Path = Me.Get_Directory_Name(aFileName).Trim

        vBase_Path = Me.Get_Directory_Name(vBase_Path).Trim
        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vCsvString As StringBuilder '--- 出力文字列
        Dim vCsvString2 As StringBuilder
        Dim vCsvString3 As StringBuilder

        vCsvString = New StringBuilder
        vCsvString2 = New StringBuilder
        vCsvString3 = New StringBuilder

        Dim vOutPath As String


        ' CreateDirectory also creates any missing parent, so TIME_MATRIX and the year folder
        ' appear in one step.
        vOutPath = Me.Get_Directory_Name(aFileName.Trim) + "\TIME_MATRIX\" + Me.gRAP_DateYYYY.Trim
        If Directory.Exists(vOutPath) = False Then
            System.IO.Directory.CreateDirectory(vOutPath)
            Application.DoEvents()
        End If

        Dim vStream As StreamWriter
        Try
            Dim vWriteStrS() As String
            Dim vOutFileName As String

            For i = vIdo_Idx_Start To vIdo_Idx_End
                ' The dots of the formatted latitude become underscores, so the only dot left is
                ' the one before the extension. The year appears both as the folder name and as
                ' the file-name prefix.
                vWriteStrS = New String() {vOutPath.Trim, _
                                           "\", _
                                           Me.gRAP_DateYYYY.Trim, _
                                           "_", _
                                           String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Replace(".", "_").Trim, _
                                           ".CSV"}

                vOutFileName = String.Concat(vWriteStrS)

                ' Whether the file exists decides whether the two header rows are written; an
                ' existing file only grows by one row per call.
                If File.Exists(vOutFileName) = True Then
                    vCsvString3 = New StringBuilder
                    vCsvString3.Append(vDate)
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString3.Append(",")
                        vCsvString3.Append(Me.gRain_Data(i, j).ToString.Trim)
                    Next j

                    vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    vStream.WriteLine(vCsvString3.ToString)
                    vStream.Close()
                Else
                    ' Latitude header row: one leading comma plus one before each value gives two
                    ' empty columns, then this row's latitude once per column of the box.
                    vCsvString = New StringBuilder
                    vCsvString.Append(",")
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString.Append(",")
                        vCsvString.Append(String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Trim)

                    Next
                    ' Longitude header row in the same shape, one longitude per column, so it
                    ' lines up with the values in the data row.
                    vCsvString2 = New StringBuilder
                    vCsvString2.Append(",")
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString2.Append(",")
                        vCsvString2.Append(String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim)
                    Next

                    vCsvString3 = New StringBuilder
                    vCsvString3.Append(vDate)
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString3.Append(",")
                        vCsvString3.Append(Me.gRain_Data(i, j).ToString.Trim)
                    Next

                    ' Append mode also creates a missing file, so the same open serves the
                    ' new-file branch.
                    vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    vStream.WriteLine(vCsvString.ToString)
                    vStream.WriteLine(vCsvString2.ToString)
                    vStream.WriteLine(vCsvString3.ToString)
                    vStream.Close()
                End If
                vStream = Nothing

                Application.DoEvents()
                ' A stop request ends the loop after the current latitude's file is complete and
                ' closed.
                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit For
                End If
            Next i
        Catch ex As Exception
            vRet = -2
            Return vRet
        End Try
        vStream = Nothing

        Return vRet
    End Function


    ''' <summary>
    ''' Builds the same per-latitude file names under TIME_MATRIX\year that Get_Aria_RainData1A
    ''' writes to, and passes each one, with that folder and a fixed string, to
    ''' clsAmdHspd.MAKE_CSVTIMES_FILEs; this method writes no file itself. The first nonzero result
    ''' is returned at once and ends the loop. An exception gives -2 and a failed range search -1.
    ''' </summary>
    Public Function Get_Aria_RainData1A_TIME(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                       ByVal aKeido_Start As Double, _
                                       ByVal aIdo_End As Double, _
                                       ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        Dim vRet As Integer = 0

        Dim i As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer

        Dim vKeido_Cnt As Integer
        Dim vRet1 As Integer

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1
        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vBase_Path As String
        vBase_Path = Me.Get_Directory_Name(aFileName).Trim

        vBase_Path = Me.Get_Directory_Name(vBase_Path).Trim
        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vCsvString As StringBuilder '--- 出力文字列

        vCsvString = New StringBuilder

        Dim vOutPath As String


        vOutPath = Me.Get_Directory_Name(aFileName.Trim) + "\TIME_MATRIX\" + Me.gRAP_DateYYYY.Trim
        If Directory.Exists(vOutPath) = False Then
            System.IO.Directory.CreateDirectory(vOutPath)
            Application.DoEvents()
        End If

        Try
            Dim vWriteStrS() As String
            Dim vOutFileName As String

            For i = vIdo_Idx_Start To vIdo_Idx_End
                vWriteStrS = New String() {vOutPath.Trim, _
                                           "\", _
                                           Me.gRAP_DateYYYY.Trim, _
                                           "_", _
                                           String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Replace(".", "_").Trim, _
                                           ".CSV"}

                vOutFileName = String.Concat(vWriteStrS)

                ' The helper's result is the method's result as soon as it is nonzero, so later
                ' latitudes are not handed over after a failure.
                vRet1 = clsAmdHspd.MAKE_CSVTIMES_FILEs(vOutFileName, vOutPath, "19601208")


                If vRet1 <> 0 Then
                    vRet = vRet1
                    Return vRet
                End If


                Application.DoEvents()
                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit For
                End If
            Next i
        Catch ex As Exception
            vRet = -2
        End Try

        Return vRet
    End Function

    ' 発生時刻数値データ出力
    Public Function Get_Aria_RainData1B(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                       ByVal aKeido_Start As Double, _
                                       ByVal aIdo_End As Double, _
                                       ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Same per-latitude layout, file names and return codes as Get_Aria_RainData1A, written
        ' under TIME_IDO\year instead of TIME_MATRIX\year.
        Dim vRet As Integer = 0

        Dim i As Integer, j As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer

        Dim vKeido_Cnt As Integer

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vBase_Path As String
        vBase_Path = Me.Get_Directory_Name(aFileName).Trim
        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vCsvString As StringBuilder '--- 出力文字列
        Dim vCsvString2 As StringBuilder
        Dim vCsvString3 As StringBuilder

        vCsvString = New StringBuilder
        vCsvString2 = New StringBuilder
        vCsvString3 = New StringBuilder

        Dim vOutPath As String


        vOutPath = Me.Get_Directory_Name(aFileName.Trim) + "\TIME_IDO\" + Me.gRAP_DateYYYY.Trim
        If Directory.Exists(vOutPath) = False Then
            System.IO.Directory.CreateDirectory(vOutPath)
            Application.DoEvents()
        End If

        Dim vStream As StreamWriter
        Try
            Dim vWriteStrS() As String
            Dim vOutFileName As String

            For i = vIdo_Idx_Start To vIdo_Idx_End
                vWriteStrS = New String() {vOutPath.Trim, _
                                           "\", _
                                           Me.gRAP_DateYYYY.Trim, _
                                           "_", _
                                           String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Replace(".", "_").Trim, _
                                           ".CSV"}

                vOutFileName = String.Concat(vWriteStrS)

                If File.Exists(vOutFileName) = True Then
                    vCsvString3 = New StringBuilder
                    vCsvString3.Append(vDate)
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString3.Append(",")
                        vCsvString3.Append(Me.gRain_Data(i, j).ToString.Trim)
                    Next j

                    vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    vStream.WriteLine(vCsvString3.ToString)
                    vStream.Close()
                Else
                    vCsvString = New StringBuilder
                    vCsvString.Append(",")
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString.Append(",")
                        vCsvString.Append(String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Trim)

                    Next
                    vCsvString2 = New StringBuilder
                    vCsvString2.Append(",")
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString2.Append(",")
                        vCsvString2.Append(String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim)
                    Next

                    vCsvString3 = New StringBuilder
                    vCsvString3.Append(vDate)
                    For j = vKeido_Idx_Start To vKeido_Idx_End
                        vCsvString3.Append(",")
                        vCsvString3.Append(Me.gRain_Data(i, j).ToString.Trim)
                    Next

                    vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    vStream.WriteLine(vCsvString.ToString)
                    vStream.WriteLine(vCsvString2.ToString)
                    vStream.WriteLine(vCsvString3.ToString)
                    vStream.Close()
                End If
                vStream = Nothing

                Application.DoEvents()
                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit For
                End If
            Next i
        Catch ex As Exception
            vRet = -2
            Return vRet
        End Try
        vStream = Nothing

        Return vRet
    End Function

    ' 発生時刻文字列出力
    Public Function Get_Aria_RainData1B_TIME(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                       ByVal aKeido_Start As Double, _
                                       ByVal aIdo_End As Double, _
                                       ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Hands the per-latitude names under TIME_IDO\year, the ones Get_Aria_RainData1B writes
        ' to, to clsAmdHspd.MAKE_CSVTIMES_FILEs_IDO. It stops at the first nonzero result and
        ' returns it, and returns -1 for a failed range search and -2 for an exception.
        Dim vRet As Integer = 0

        Dim i As Integer, j As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer

        Dim vKeido_Cnt As Integer

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vBase_Path As String
        vBase_Path = Me.Get_Directory_Name(aFileName).Trim
        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vCsvString As StringBuilder '--- 出力文字列

        vCsvString = New StringBuilder

        Dim vOutPath As String


        vOutPath = Me.Get_Directory_Name(aFileName.Trim) + "\TIME_IDO\" + Me.gRAP_DateYYYY.Trim
        If Directory.Exists(vOutPath) = False Then
            System.IO.Directory.CreateDirectory(vOutPath)
            Application.DoEvents()
        End If

        Dim vRet1 As Integer
        Try
            Dim vKeidoS() As String
            ReDim vKeidoS(vKeido_Idx_End - vKeido_Idx_Start)
            For j = vKeido_Idx_Start To vKeido_Idx_End
                vKeidoS(j - vKeido_Idx_Start) = String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim
            Next

            Dim vWriteStrS() As String
            Dim vOutFileName As String

            For i = vIdo_Idx_Start To vIdo_Idx_End
                vWriteStrS = New String() {vOutPath.Trim, _
                                           "\", _
                                           Me.gRAP_DateYYYY.Trim, _
                                           "_", _
                                           String.Format("{0:###0.######0}", Me.gIdo_XYData(i)).Replace(".", "_").Trim, _
                                           ".CSV"}

                vOutFileName = String.Concat(vWriteStrS)

                ' Same fixed string and early return as in Get_Aria_RainData1A_TIME; a stop
                ' request ends the loop with 0.
                vRet1 = clsAmdHspd.MAKE_CSVTIMES_FILEs_IDO(vOutFileName, vOutPath, "19601208")
                If vRet1 <> 0 Then
                    vRet = vRet1
                    Return vRet
                End If

                Application.DoEvents()
                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit For
                End If
            Next i
        Catch ex As Exception
            vRet = -2
        End Try
        Return vRet
    End Function

    ''' <summary>
    ''' Per-longitude counterpart of Get_Aria_RainData1B under TIME_KEIDO\year, with one file per
    ''' column of the box and rows and columns swapped. A new file gets a row with the latitude of
    ''' each grid row, then a row with the file's longitude repeated. Each later row holds the date,
    ''' the time and that column's value for each latitude.
    ''' </summary>
    Public Function Get_Aria_RainData1C(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                      ByVal aKeido_Start As Double, _
                                      ByVal aIdo_End As Double, _
                                      ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        Dim vRet As Integer = 0

        Dim i As Integer, j As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer

        Dim vKeido_Cnt As Integer

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vBase_Path As String
        vBase_Path = Me.Get_Directory_Name(aFileName).Trim
        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vCsvString As StringBuilder '--- 出力文字列
        Dim vCsvString2 As StringBuilder
        Dim vCsvString3 As StringBuilder

        vCsvString = New StringBuilder
        vCsvString2 = New StringBuilder
        vCsvString3 = New StringBuilder

        Dim vOutPath As String


        vOutPath = Me.Get_Directory_Name(aFileName.Trim) + "\TIME_KEIDO\" + Me.gRAP_DateYYYY.Trim
        If Directory.Exists(vOutPath) = False Then
            System.IO.Directory.CreateDirectory(vOutPath)
            Application.DoEvents()
        End If

        Dim vStream As StreamWriter
        Try
            Dim vWriteStrS() As String
            Dim vOutFileName As String

            For i = vKeido_Idx_Start To vKeido_Idx_End
                ' The outer loop runs over columns here, so i is a longitude index and j a
                ' latitude index; that is why the grid is read as gRain_Data(j, i).
                vWriteStrS = New String() {vOutPath.Trim, _
                                           "\", _
                                           Me.gRAP_DateYYYY.Trim, _
                                           "_", _
                                           String.Format("{0:###0.######0}", Me.gKeido_XYData(i)).Replace(".", "_").Trim, _
                                           ".CSV"}

                vOutFileName = String.Concat(vWriteStrS)

                If File.Exists(vOutFileName) = True Then
                    vCsvString3 = New StringBuilder
                    vCsvString3.Append(vDate)
                    For j = vIdo_Idx_Start To vIdo_Idx_End
                        vCsvString3.Append(",")
                        vCsvString3.Append(Me.gRain_Data(j, i).ToString.Trim)
                    Next j

                    vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    vStream.WriteLine(vCsvString3.ToString)
                    vStream.Close()
                Else
                    ' Latitude header row: two empty columns, then one latitude per row of the
                    ' box, in the same order as the values in the data row.
                    vCsvString = New StringBuilder
                    vCsvString.Append(",")
                    For j = vIdo_Idx_Start To vIdo_Idx_End
                        vCsvString.Append(",")
                        vCsvString.Append(String.Format("{0:###0.######0}", Me.gIdo_XYData(j)).Trim)

                    Next
                    ' Longitude header row: this file's longitude repeated once per latitude, so
                    ' both header rows have as many columns as the data row.
                    vCsvString2 = New StringBuilder
                    vCsvString2.Append(",")
                    For j = vIdo_Idx_Start To vIdo_Idx_End
                        vCsvString2.Append(",")
                        vCsvString2.Append(String.Format("{0:###0.######0}", Me.gKeido_XYData(i)).Trim)
                    Next

                    vCsvString3 = New StringBuilder
                    vCsvString3.Append(vDate)
                    For j = vIdo_Idx_Start To vIdo_Idx_End
                        vCsvString3.Append(",")
                        vCsvString3.Append(Me.gRain_Data(j, i).ToString.Trim)
                    Next

                    vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    vStream.WriteLine(vCsvString.ToString)
                    vStream.WriteLine(vCsvString2.ToString)
                    vStream.WriteLine(vCsvString3.ToString)
                    vStream.Close()
                End If
                vStream = Nothing

                Application.DoEvents()
                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit For
                End If
            Next i
        Catch ex As Exception
            vRet = -2
            Return vRet
        End Try
        vStream = Nothing

        Return vRet
    End Function

    Public Function Get_Aria_RainData1C_TIME(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                      ByVal aKeido_Start As Double, _
                                      ByVal aIdo_End As Double, _
                                      ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Builds per-longitude file names under TIME_KEIDO\year and hands each to
        ' clsAmdHspd.MAKE_CSVTIMES_FILEs_KEIDO.
        Dim vRet As Integer = 0

        Dim i As Integer, j As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer
        Dim vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer

        Dim vKeido_Cnt As Integer

        '--- 全データを出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vBase_Path As String
        vBase_Path = Me.Get_Directory_Name(aFileName).Trim
        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vCsvString As StringBuilder '--- 出力文字列

        vCsvString = New StringBuilder

        Dim vOutPath As String


        vOutPath = Me.Get_Directory_Name(aFileName.Trim) + "\TIME_KEIDO\" + Me.gRAP_DateYYYY.Trim
        If Directory.Exists(vOutPath) = False Then
            System.IO.Directory.CreateDirectory(vOutPath)
            Application.DoEvents()
        End If

        Dim vRet1 As Integer
        Try
            Dim vIdoS() As String
            ReDim vIdoS(vKeido_Idx_End - vKeido_Idx_Start)
            For j = vKeido_Idx_Start To vKeido_Idx_End
                vIdoS(j - vKeido_Idx_Start) = String.Format("{0:###0.######0}", Me.gKeido_XYData(j)).Trim
            Next

            Dim vWriteStrS() As String
            Dim vOutFileName As String

            ' One file per longitude, as Get_Aria_RainData1C writes them.
            For i = vKeido_Idx_Start To vKeido_Idx_End
                vWriteStrS = New String() {vOutPath.Trim, _
                                           "\", _
                                           Me.gRAP_DateYYYY.Trim, _
                                           "_", _
                                           String.Format("{0:###0.######0}", Me.gKeido_XYData(i)).Replace(".", "_").Trim, _
                                           ".CSV"}

                vOutFileName = String.Concat(vWriteStrS)

                ' The helper receives the per-longitude names that Get_Aria_RainData1C writes to.
                ' The first nonzero result is returned at once; a stop request ends the loop with
                ' 0.
                vRet1 = clsAmdHspd.MAKE_CSVTIMES_FILEs_KEIDO(vOutFileName, vOutPath, "19601208")
                If vRet1 <> 0 Then
                    vRet = vRet1
                    Return vRet
                End If

                Application.DoEvents()
                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit For
                End If
            Next i
        Catch ex As Exception
            vRet = -2
        End Try
        Return vRet
    End Function


    '--- 指定エリアの雨量データを求める 最大降雨量
    Public Function Get_Aria_RainData2(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                      ByVal aKeido_Start As Double, _
                                      ByVal aIdo_End As Double, _
                                      ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Writes the box as blocks of gDIdoCnt by gDKeidoCnt cells into the same DATA_MESH80 block
        ' files as type 2 of Get_Aria_RainData0, but creates that folder when it is missing.
        ' Returns -1 for a failed range search, -2 when a block file cannot be written, and 0
        ' otherwise, including after a stop.
        Dim vRet As Integer = 0

        '--- 全データを出力する
        Dim i As Integer, j As Integer, k As Integer

        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer, vIdo_Cnt As Integer
        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer, vKeido_Cnt As Integer

        Try
            '--- index探し
            vIdo_Idx_Start = 0
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt - 1
            For i = 0 To Me.gIdo_Cnt - 1
                If Me.gIdo_XYData(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt - 1
            For i = 0 To Me.gKeido_Cnt - 1
                If Me.gKeido_XYData(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1
        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If


        Dim vDate As String = Me.gRAP_DateTime.Replace(" ", ",").Trim
        Dim vBase_Path As String
        '--- メッシュデータのファイル名を作成する
        Dim vWriteStrS() As String
        Dim vOutFileName As String
        Dim vDirkeidoCnt As Integer
        Dim vDiridoCnt As Integer

        Dim vStream As StreamWriter


        vDirkeidoCnt = Int(vKeido_Cnt / gDKeidoCnt)
        If vKeido_Cnt Mod gDKeidoCnt > 0 Then vDirkeidoCnt = vDirkeidoCnt + 1
        vDiridoCnt = Int(vIdo_Cnt / gDIdoCnt)
        If vIdo_Cnt Mod gDIdoCnt > 0 Then vDiridoCnt = vDiridoCnt + 1

        Dim vIdoStart As Integer
        Dim vIdoEnd As Integer

        Dim vKeidoStart As Integer
        Dim vKeidoEnd As Integer

        vIdoStart = vIdo_Idx_Start
        vIdoEnd = vIdo_Idx_End

        vKeidoStart = vKeido_Idx_Start
        vKeidoEnd = vKeido_Idx_End

        vIdo_Idx_Start = vIdoStart
        ' Same block walk as Get_Aria_RainData0: full blocks of gDIdoCnt rows and gDKeidoCnt
        ' columns, with the last block on each axis cut at the range end.
        For k = 0 To vDiridoCnt - 1
            vIdo_Cnt = gDIdoCnt
            vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
            If vIdo_Idx_End > vIdoEnd Then
                vIdo_Cnt = vIdoEnd - vIdo_Idx_Start + 1
                vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
            End If


            vKeido_Idx_Start = vKeidoStart
            For j = 0 To vDirkeidoCnt - 1
                vKeido_Cnt = gDKeidoCnt
                vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                If vKeido_Idx_End > vKeidoEnd Then
                    vKeido_Cnt = vKeidoEnd - vKeido_Idx_Start + 1
                    vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                End If

                vBase_Path = "C:\"
                Try
                    vBase_Path = Me.Get_Directory_Name(aFileName) + "\DATA_MESH80\"

                    ' A folder that cannot be created is ignored here; the open below then fails
                    ' and the method returns -2.
                    If Directory.Exists(vBase_Path) = False Then
                        System.IO.Directory.CreateDirectory(vBase_Path)
                        Application.DoEvents()
                    End If

                Catch ex As Exception
                End Try

                Try
                    vWriteStrS = New String() {vBase_Path, _
                                                 "\", _
                                                 String.Format("{0:###0.######0}", Me.gIdo_XYData(vIdo_Idx_Start)).Trim, _
                                                 "_", _
                                                 String.Format("{0:###0.######0}", Me.gKeido_XYData(vKeido_Idx_Start)).Trim, _
                                                 ".CSV"}

                    vOutFileName = String.Concat(vWriteStrS)

                    ' As in Get_Aria_RainData0, only a new block file gets the two header rows,
                    ' with the latitude and the longitude of every cell. Later calls add one row
                    ' of date, time and values each.
                    If File.Exists(vOutFileName) = True Then
                        vStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- True:追加モード
                    Else
                        vStream = New StreamWriter(vOutFileName, False, System.Text.Encoding.Default) '--- False: 新規作成モード

                        vStream.Write(",")
                        For ii As Integer = vIdo_Idx_Start To vIdo_Idx_End
                            For jj As Integer = vKeido_Idx_Start To vKeido_Idx_End
                                vStream.Write("," + String.Format("{0:###0.######0}", Me.gIdo_XYData(ii)).Trim)
                            Next
                        Next
                        vStream.WriteLine("")

                        vStream.Write(",")
                        For ii As Integer = vIdo_Idx_Start To vIdo_Idx_End
                            For jj As Integer = vKeido_Idx_Start To vKeido_Idx_End
                                vStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData(jj)).Trim)
                            Next
                        Next
                        vStream.WriteLine("")
                    End If

                    vStream.Write(vDate)
                    For ii As Integer = vIdo_Idx_Start To vIdo_Idx_End
                        For jj As Integer = vKeido_Idx_Start To vKeido_Idx_End
                            vStream.Write("," + Me.gRain_Data(ii, jj).ToString.Trim)
                        Next
                    Next

                    vStream.WriteLine("")
                    Application.DoEvents()


                    vStream.Close()
                    vStream = Nothing
                Catch ex As Exception
                    vRet = -2
                    Return vRet
                End Try

                vKeido_Idx_Start = vKeido_Idx_Start + gDKeidoCnt

                If modComParameter.gEXEC_Stop_Flag = True Then
                    Exit Function
                End If
            Next j
            vIdo_Idx_Start = vIdo_Idx_Start + gDIdoCnt
        Next k
        vStream = Nothing

        Return vRet
    End Function

    ' MESH203Ｂ11単位
    Public Function Get_Aria_RainData3(ByVal aFileName As String, ByVal aIdo_Start As Double, _
                                      ByVal aKeido_Start As Double, _
                                      ByVal aIdo_End As Double, _
                                      ByVal aKeido_End As Double, ByVal aOutType As Integer, ByVal aTimeDirType As String) As Integer
        ' Resamples the raw grid onto the fixed mesh and, for aOutType 3, writes one file per
        ' 80-by-80 block, named by its mesh code. modComParameter.gDEF_MESH_TYPE picks codes of 4,
        ' 6 or 8 digits and the folder DATA_MESH1, DATA_MESH2 or DATA_MESH3. Only blocks, and for
        ' types 2 and 3 only cells, whose codes appear in the matching loaded code list are
        ' written. Make_IdoKeido_Mesh must have filled the mesh axes first; otherwise the range
        ' search throws and the method returns -1, as it does for an empty file name.
        Dim vRet As Integer = 0
        Dim i As Integer
        Dim vIdo_Idx_Start As Integer, vIdo_Idx_End As Integer, vIdo_Cnt As Integer

        Dim vKeido_Idx_Start As Integer, vKeido_Idx_End As Integer, vKeido_Cnt As Integer

        Dim vIdo_IdxZanBan As Integer = 0 '--- 空間番号（余り）
        Dim vKeido_IdxZanBan As Integer = 0

        Dim vWriteStream As StreamWriter

        If aFileName.Trim = "" Then
            vRet = -1
            Return vRet
        End If

        '--- 全データを指定ｍｅｓｈで出力する
        Try
            '--- index探し
            vIdo_Idx_Start = 0
            ' The same north-to-south and west-to-east scans as in the raw-grid methods, run here
            ' over the mesh axes and the mesh counts.
            For i = 0 To Me.gIdo_Cnt_MESH - 1
                If Me.gIdo_XYData_MESH(i) >= aIdo_Start Then
                    vIdo_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vIdo_Idx_End = Me.gIdo_Cnt_MESH - 1
            For i = 0 To Me.gIdo_Cnt_MESH - 1
                If Me.gIdo_XYData_MESH(i) >= aIdo_End - 0.000000001 Then
                    vIdo_Idx_End = i
                Else
                    Exit For
                End If

                Application.DoEvents()
            Next i

            vKeido_Idx_Start = 0
            For i = 0 To Me.gKeido_Cnt_MESH - 1
                If Me.gKeido_XYData_MESH(i) <= aKeido_Start Then
                    vKeido_Idx_Start = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            vKeido_Idx_End = Me.gKeido_Cnt_MESH - 1
            For i = 0 To Me.gKeido_Cnt_MESH - 1
                If Me.gKeido_XYData_MESH(i) <= aKeido_End + 0.000000001 Then
                    vKeido_Idx_End = i
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next i

            ' The blocks below are 1st-level meshes, 80 by 80 cells from 48N and 118E, so the range
            ' starts at the block that holds its first cell and the 2nd- and 3rd-level digits count
            ' from that block's corner.
            vIdo_Idx_Start = (vIdo_Idx_Start \ 80) * 80
            vKeido_Idx_Start = (vKeido_Idx_Start \ 80) * 80

            '--- 指定された範囲のデータを別に保持する
            vIdo_Cnt = vIdo_Idx_End - vIdo_Idx_Start + 1
            ' Once the starts are moved back to their block corners, the counts also include the
            ' cells between each corner and the requested edge.
            vKeido_Cnt = vKeido_Idx_End - vKeido_Idx_Start + 1

        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        If aFileName.Trim = "" Then
            Return vRet
        End If

        '-------------------------

        If aOutType = 3 And modComParameter.gDEF_MESH_TYPE = 1 Then
            Dim vDate As String
            Dim vOutFileName As String
            Dim vBase_Path As String
            Dim vDirkeidoCnt As Integer
            Dim vDiridoCnt As Integer

            ' Blocks are forced back to 80 cells, so each block matches one four-digit code, and
            ' the digits from Convert_Mesh2 stay within 0 to 7 while those from Convert_Mesh3 stay
            ' within 0 to 9.
            Me.gDKeidoCnt = 80
            Me.gDIdoCnt = 80

            Dim vIdoStart As Integer
            Dim vIdoEnd As Integer

            Dim vKeidoStart As Integer
            Dim vKeidoEnd As Integer

            Dim vMesh1 As String
            Dim vMesh1_pos1 As String

            vDate = Me.gRAP_DateTime.Replace(" ", ",").Trim


            vDirkeidoCnt = Int(vKeido_Cnt / gDKeidoCnt)

            If vKeido_Cnt Mod gDKeidoCnt > 0 Then vDirkeidoCnt = vDirkeidoCnt + 1

            vDiridoCnt = Int(vIdo_Cnt / gDIdoCnt)
            If vIdo_Cnt Mod gDIdoCnt > 0 Then vDiridoCnt = vDiridoCnt + 1

            vIdoStart = vIdo_Idx_Start
            vIdoEnd = vIdo_Idx_End

            vKeidoStart = vKeido_Idx_Start
            vKeidoEnd = vKeido_Idx_End

            vIdo_Idx_Start = vIdoStart

            Dim kk As Integer = 0
            Dim nn As Integer = 0
            Dim jj As Integer = 0
            Dim ii As Integer = 0

            '-------------

            For kk = 0 To vDiridoCnt - 1

                vIdo_Cnt = gDIdoCnt
                vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1

                If vIdo_Idx_End > vIdoEnd Then
                    vIdo_Cnt = vIdoEnd - vIdo_Idx_Start + 1
                    vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
                End If

                vKeido_Idx_Start = vKeidoStart

                For nn = 0 To vDirkeidoCnt - 1

                    vKeido_Cnt = gDKeidoCnt
                    vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1

                    If vKeido_Idx_End > vKeidoEnd Then
                        vKeido_Cnt = vKeidoEnd - vKeido_Idx_Start + 1
                        vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                    End If

                    ' 格納先ディレクトリの計算
                    vBase_Path = "C:\"
                    Try
                        ' A folder that cannot be created is ignored here; the open below then
                        ' fails and the method returns -2.
                        vBase_Path = Me.Get_Directory_Name(aFileName) + "\DATA_MESH1\"

                        If Directory.Exists(vBase_Path) = False Then
                            System.IO.Directory.CreateDirectory(vBase_Path)
                            Application.DoEvents()
                        End If

                    Catch ex As Exception

                    End Try
                    Try
                        '--- Mesh1単位処理
                        vMesh1 = Me.Convert_Mesh1(vIdo_Idx_Start, vKeido_Idx_Start)


                        ' One file per block, named by its four-digit code from Convert_Mesh1, so
                        ' every call over the same block appends to the same file.
                        vOutFileName = vBase_Path + "\" + vMesh1.Trim + ".CSV"

                        ' A block is written only when its code matches the first four characters
                        ' of an entry in the type-1 list; other blocks produce no file at all.
                        If Me.Select_Mesh1(vMesh1, modComParameter.gLoad_MeshData1) = True Then
                            ' Block edges are recorded only for blocks that are written; they come
                            ' from the first and last mesh centres, each shifted by half a signed
                            ' step.
                            gKeidoDataSt_DEF_MESH1 = Me.gKeido_XYData_MESH(vKeido_Idx_Start) + Me.gKeido_Dt_MESH * 0.5
                            gIdoDataSt_DEF_MESH1 = Me.gIdo_XYData_MESH(vIdo_Idx_Start) - Me.gIdo_Dt_MESH * 0.5
                            gKeidoDataEd_DEF_MESH1 = Me.gKeido_XYData_MESH(vKeido_Idx_End) + Me.gKeido_Dt_MESH * 0.5
                            gIdoDataEd_DEF_MESH1 = Me.gIdo_XYData_MESH(vIdo_Idx_End) - Me.gIdo_Dt_MESH * 0.5


                            If File.Exists(vOutFileName) = True Then
                                vWriteStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- 追加モード
                            Else
                                vWriteStream = New StreamWriter(vOutFileName, False, System.Text.Encoding.Default) '--- False: 新規作成モード

                                vWriteStream.Write(",")
                                ' The first header row repeats the block's four-digit code once
                                ' per cell, so it has as many columns as the latitude and
                                ' longitude rows that follow.
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vMesh1_pos1 = vMesh1.Trim
                                        vWriteStream.Write("," + vMesh1_pos1.Trim)
                                    Next jj
                                Next ii
                                vWriteStream.WriteLine("")

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vWriteStream.Write("," + String.Format("{0:###0.######0}", Me.gIdo_XYData_MESH(ii)).Trim)
                                    Next jj
                                Next ii
                                vWriteStream.WriteLine("")

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vWriteStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData_MESH(jj)).Trim)
                                    Next jj
                                Next ii

                                vWriteStream.WriteLine("")
                            End If

                            ' Each value is the raw cell whose extent contains the mesh-cell
                            ' centre, with no averaging, so neighbouring mesh cells inside one raw
                            ' cell repeat the same value.
                            vWriteStream.Write(vDate)
                            For ii = vIdo_Idx_Start To vIdo_Idx_End
                                For jj = vKeido_Idx_Start To vKeido_Idx_End
                                    Me.gIdoDataCenter_MESH1 = Me.gIdo_XYData_MESH(ii)
                                    Me.gKeidoDataCenter_MESH1 = Me.gKeido_XYData_MESH(jj)

                                    ' Find_Mesh_DataIndex scans both raw axes from the start for
                                    ' every mesh cell, so the cost grows with the raw grid size
                                    ' times the number of mesh cells written.
                                    Me.Find_Mesh_DataIndex(Me.gIdoDataCenter_MESH1, Me.gKeidoDataCenter_MESH1, vIdo_IdxZanBan, vKeido_IdxZanBan)
                                    vWriteStream.Write("," + Me.gRain_Data(vIdo_IdxZanBan, vKeido_IdxZanBan).ToString.Trim)
                                Next jj
                                ' A stop request cuts the current block's data row short after the
                                ' current mesh row, and the file is then closed. There is no stop
                                ' check between blocks, so each later block still writes a data
                                ' row that stops after its first mesh row.
                                If modComParameter.gEXEC_Stop_Flag = True Then
                                    Exit For
                                End If
                            Next ii
                            vWriteStream.WriteLine("")
                            Application.DoEvents()

                            vWriteStream.Close()
                            vWriteStream = Nothing
                        End If


                    Catch ex As Exception
                        vRet = -2
                        Return vRet
                    End Try

                    vKeido_Idx_Start = vKeido_Idx_Start + gDKeidoCnt
                Next nn
                vIdo_Idx_Start = vIdo_Idx_Start + gDIdoCnt
            Next kk

            '---------------------------

        ElseIf aOutType = 3 And modComParameter.gDEF_MESH_TYPE = 2 Then
            Dim vDate As String
            Dim vOutFileName As String
            Dim vBase_Path As String
            Dim vDirkeidoCnt As Integer
            Dim vDiridoCnt As Integer

            Me.gDKeidoCnt = 80
            Me.gDIdoCnt = 80

            Dim vIdoStart As Integer
            Dim vIdoEnd As Integer

            Dim vKeidoStart As Integer
            Dim vKeidoEnd As Integer

            Dim vMesh_Data As String
            Dim vMesh1_pos1 As String
            Dim vMesh2 As String

            vDate = Me.gRAP_DateTime.Replace(" ", ",").Trim


            vDirkeidoCnt = Int(vKeido_Cnt / gDKeidoCnt)

            If vKeido_Cnt Mod gDKeidoCnt > 0 Then vDirkeidoCnt = vDirkeidoCnt + 1

            vDiridoCnt = Int(vIdo_Cnt / gDIdoCnt)
            If vIdo_Cnt Mod gDIdoCnt > 0 Then vDiridoCnt = vDiridoCnt + 1

            vIdoStart = vIdo_Idx_Start
            vIdoEnd = vIdo_Idx_End

            vKeidoStart = vKeido_Idx_Start
            vKeidoEnd = vKeido_Idx_End

            vIdo_Idx_Start = vIdoStart

            Dim kk As Integer = 0
            Dim nn As Integer = 0
            Dim jj As Integer = 0
            Dim ii As Integer = 0

            '-------------

            For kk = 0 To vDiridoCnt - 1

                vIdo_Cnt = gDIdoCnt
                vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1

                If vIdo_Idx_End > vIdoEnd Then
                    vIdo_Cnt = vIdoEnd - vIdo_Idx_Start + 1
                    vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
                End If

                vKeido_Idx_Start = vKeidoStart

                For nn = 0 To vDirkeidoCnt - 1

                    vKeido_Cnt = gDKeidoCnt
                    vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1

                    If vKeido_Idx_End > vKeidoEnd Then
                        vKeido_Cnt = vKeidoEnd - vKeido_Idx_Start + 1
                        vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                    End If

                    ' 格納先ディレクトリの計算
                    vBase_Path = "C\"
                    Try
                        vBase_Path = Me.Get_Directory_Name(aFileName) + "\DATA_MESH2\"

                        If Directory.Exists(vBase_Path) = False Then
                            System.IO.Directory.CreateDirectory(vBase_Path)
                            Application.DoEvents()
                        End If

                    Catch ex As Exception

                    End Try
                    Try
                        ' Type 2 takes its block code from Convert_Mesh1, as type 1 does, and then
                        ' appends two digits per cell.
                        vMesh2 = Me.Convert_Mesh1(vIdo_Idx_Start, vKeido_Idx_Start)

                        vOutFileName = vBase_Path + "\" + vMesh2.Trim + ".CSV"

                        ' The block test compares the four-digit code with the first four
                        ' characters of the entries in the type-2 list.
                        If Me.Select_Mesh1(vMesh2, modComParameter.gLoad_MeshData2) = True Then
                            gKeidoDataSt_DEF_MESH1 = Me.gKeido_XYData_MESH(vKeido_Idx_Start) + Me.gKeido_Dt_MESH * 0.5
                            gIdoDataSt_DEF_MESH1 = Me.gIdo_XYData_MESH(vIdo_Idx_Start) - Me.gIdo_Dt_MESH * 0.5
                            gKeidoDataEd_DEF_MESH1 = Me.gKeido_XYData_MESH(vKeido_Idx_End) + Me.gKeido_Dt_MESH * 0.5
                            gIdoDataEd_DEF_MESH1 = Me.gIdo_XYData_MESH(vIdo_Idx_End) - Me.gIdo_Dt_MESH * 0.5

                            If File.Exists(vOutFileName) = True Then
                                vWriteStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- 追加モード
                            Else
                                vWriteStream = New StreamWriter(vOutFileName, False, System.Text.Encoding.Default) '--- False: 新規作成モード

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        ' Cell code = block code + Convert_Mesh2 digits, for
                                        ' example 5439 + 53 = 543953. All 100 mesh cells of one
                                        ' 10-by-10 square share that code, so a listed code yields
                                        ' 100 columns.
                                        vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)

                                        vMesh_Data = vMesh2.Trim + vMesh1_pos1.Trim


                                        ' The same list test runs in all three header rows and in
                                        ' the data row, so a skipped cell leaves no column
                                        ' anywhere and the columns stay aligned.
                                        If Me.Select_Mesh2(vMesh_Data, modComParameter.gLoad_MeshData2) = True Then
                                            vWriteStream.Write("," + vMesh_Data.Trim)
                                        End If
                                    Next jj
                                Next ii
                                vWriteStream.WriteLine("")

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                        vMesh_Data = vMesh2.Trim + vMesh1_pos1.Trim

                                        If Me.Select_Mesh2(vMesh_Data, modComParameter.gLoad_MeshData2) = True Then
                                            vWriteStream.Write("," + String.Format("{0:###0.######0}", Me.gIdo_XYData_MESH(ii)).Trim)
                                        End If
                                    Next jj
                                Next ii

                                vWriteStream.WriteLine("")

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                        vMesh_Data = vMesh2.Trim + vMesh1_pos1.Trim

                                        If Me.Select_Mesh2(vMesh_Data, modComParameter.gLoad_MeshData2) = True Then
                                            vWriteStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData_MESH(jj)).Trim)
                                        End If
                                    Next jj
                                Next ii

                                vWriteStream.WriteLine("")
                            End If
                            ' Data row: date and time, then a value only for each cell whose
                            ' six-digit code passed the same test as in the header rows.
                            vWriteStream.Write(vDate)
                            For ii = vIdo_Idx_Start To vIdo_Idx_End
                                For jj = vKeido_Idx_Start To vKeido_Idx_End
                                    vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                    vMesh_Data = vMesh2.Trim + vMesh1_pos1.Trim

                                    If Me.Select_Mesh2(vMesh_Data, modComParameter.gLoad_MeshData2) = True Then
                                        Me.gIdoDataCenter_MESH2 = Me.gIdo_XYData_MESH(ii)
                                        Me.gKeidoDataCenter_MESH2 = Me.gKeido_XYData_MESH(jj)

                                        Me.Find_Mesh_DataIndex(Me.gIdoDataCenter_MESH2, Me.gKeidoDataCenter_MESH2, vIdo_IdxZanBan, vKeido_IdxZanBan)
                                        vWriteStream.Write("," + Me.gRain_Data(vIdo_IdxZanBan, vKeido_IdxZanBan).ToString.Trim)
                                    End If
                                Next jj
                                If modComParameter.gEXEC_Stop_Flag = True Then
                                    Exit For
                                End If
                            Next ii
                            vWriteStream.WriteLine("")
                            Application.DoEvents()

                            vWriteStream.Close()
                            vWriteStream = Nothing
                        End If

                    Catch ex As Exception
                        vRet = -2
                        Return vRet
                    End Try

                    vKeido_Idx_Start = vKeido_Idx_Start + gDKeidoCnt
                Next nn
                vIdo_Idx_Start = vIdo_Idx_Start + gDIdoCnt
            Next kk

            '---------------------------

        ElseIf aOutType = 3 And modComParameter.gDEF_MESH_TYPE = 3 Then

            Dim vDate As String
            Dim vOutFileName As String
            Dim vBase_Path As String
            Dim vDirkeidoCnt As Integer
            Dim vDiridoCnt As Integer

            Me.gDKeidoCnt = 80
            Me.gDIdoCnt = 80

            Dim vIdoStart As Integer
            Dim vIdoEnd As Integer

            Dim vKeidoStart As Integer
            Dim vKeidoEnd As Integer

            Dim vMesh_Data As String
            Dim vMesh1_pos1 As String
            Dim vMesh1_pos2 As String
            Dim vMesh3 As String

            vDate = Me.gRAP_DateTime.Replace(" ", ",").Trim


            vDirkeidoCnt = Int(vKeido_Cnt / gDKeidoCnt)

            If vKeido_Cnt Mod gDKeidoCnt > 0 Then vDirkeidoCnt = vDirkeidoCnt + 1

            vDiridoCnt = Int(vIdo_Cnt / gDIdoCnt)
            If vIdo_Cnt Mod gDIdoCnt > 0 Then vDiridoCnt = vDiridoCnt + 1

            vIdoStart = vIdo_Idx_Start
            vIdoEnd = vIdo_Idx_End

            vKeidoStart = vKeido_Idx_Start
            vKeidoEnd = vKeido_Idx_End

            vIdo_Idx_Start = vIdoStart

            Dim kk As Integer = 0
            Dim nn As Integer = 0
            Dim jj As Integer = 0
            Dim ii As Integer = 0

            '-------------

            For kk = 0 To vDiridoCnt - 1

                vIdo_Cnt = gDIdoCnt
                vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1

                If vIdo_Idx_End > vIdoEnd Then
                    vIdo_Cnt = vIdoEnd - vIdo_Idx_Start + 1
                    vIdo_Idx_End = vIdo_Idx_Start + vIdo_Cnt - 1
                End If

                vKeido_Idx_Start = vKeidoStart

                For nn = 0 To vDirkeidoCnt - 1

                    vKeido_Cnt = gDKeidoCnt
                    vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1

                    If vKeido_Idx_End > vKeidoEnd Then
                        vKeido_Cnt = vKeidoEnd - vKeido_Idx_Start + 1
                        vKeido_Idx_End = vKeido_Idx_Start + vKeido_Cnt - 1
                    End If

                    ' 格納先ディレクトリの計算
                    vBase_Path = "C\"
                    Try
                        vBase_Path = Me.Get_Directory_Name(aFileName) + "\DATA_MESH3\"

                        If Directory.Exists(vBase_Path) = False Then
                            System.IO.Directory.CreateDirectory(vBase_Path)
                            Application.DoEvents()
                        End If

                    Catch ex As Exception

                    End Try
                    Try
                        ' Type 3 also starts from the four-digit block code and appends both digit
                        ' pairs per cell.
                        vMesh3 = Me.Convert_Mesh1(vIdo_Idx_Start, vKeido_Idx_Start)

                        vOutFileName = vBase_Path + "\" + vMesh3.Trim + ".CSV"

                        ' The block test uses the type-3 list and compares only the first four
                        ' characters of its entries.
                        If Me.Select_Mesh1(vMesh3, modComParameter.gLoad_MeshData3) = True Then
                            gKeidoDataSt_DEF_MESH1 = Me.gKeido_XYData_MESH(vKeido_Idx_Start) + Me.gKeido_Dt_MESH * 0.5
                            gIdoDataSt_DEF_MESH1 = Me.gIdo_XYData_MESH(vIdo_Idx_Start) - Me.gIdo_Dt_MESH * 0.5
                            gKeidoDataEd_DEF_MESH1 = Me.gKeido_XYData_MESH(vKeido_Idx_End) + Me.gKeido_Dt_MESH * 0.5
                            gIdoDataEd_DEF_MESH1 = Me.gIdo_XYData_MESH(vIdo_Idx_End) - Me.gIdo_Dt_MESH * 0.5

                            If File.Exists(vOutFileName) = True Then
                                vWriteStream = New StreamWriter(vOutFileName, True, System.Text.Encoding.Default) '--- 追加モード
                            Else
                                vWriteStream = New StreamWriter(vOutFileName, False, System.Text.Encoding.Default) '--- False: 新規作成モード

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                        ' Cell code = block code + Convert_Mesh2 pair +
                                        ' Convert_Mesh3 pair, for example 5439 + 53 + 47 =
                                        ' 54395347, a distinct code for each mesh cell of the
                                        ' block.
                                        vMesh1_pos2 = Me.Convert_Mesh3(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)

                                        vMesh_Data = vMesh3.Trim + vMesh1_pos1.Trim + vMesh1_pos2.Trim


                                        ' Cells whose eight-digit code is not listed are left out
                                        ' of every header row and the data row alike, so the
                                        ' columns stay aligned.
                                        If Me.Select_Mesh3(vMesh_Data, modComParameter.gLoad_MeshData3) = True Then
                                            vWriteStream.Write("," + vMesh_Data.Trim)
                                        End If
                                    Next jj
                                Next ii
                                vWriteStream.WriteLine("")
                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                        vMesh1_pos2 = Me.Convert_Mesh3(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)

                                        vMesh_Data = vMesh3.Trim + vMesh1_pos1.Trim + vMesh1_pos2.Trim

                                        If Me.Select_Mesh3(vMesh_Data, modComParameter.gLoad_MeshData3) = True Then
                                            vWriteStream.Write("," + String.Format("{0:###0.######0}", Me.gIdo_XYData_MESH(ii)).Trim)
                                        End If
                                    Next jj
                                Next ii


                                vWriteStream.WriteLine("")

                                vWriteStream.Write(",")
                                For ii = vIdo_Idx_Start To vIdo_Idx_End
                                    For jj = vKeido_Idx_Start To vKeido_Idx_End
                                        vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                        vMesh1_pos2 = Me.Convert_Mesh3(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)

                                        vMesh_Data = vMesh3.Trim + vMesh1_pos1.Trim + vMesh1_pos2.Trim

                                        If Me.Select_Mesh3(vMesh_Data, modComParameter.gLoad_MeshData3) = True Then
                                            vWriteStream.Write("," + String.Format("{0:###0.######0}", Me.gKeido_XYData_MESH(jj)).Trim)
                                        End If
                                    Next jj
                                Next ii


                                vWriteStream.WriteLine("")
                            End If

                            vWriteStream.Write(vDate)
                            For ii = vIdo_Idx_Start To vIdo_Idx_End
                                For jj = vKeido_Idx_Start To vKeido_Idx_End
                                    vMesh1_pos1 = Me.Convert_Mesh2(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)
                                    vMesh1_pos2 = Me.Convert_Mesh3(vIdo_Idx_Start, vIdo_Idx_End, vKeido_Idx_Start, vKeido_Idx_End, ii, jj)

                                    vMesh_Data = vMesh3.Trim + vMesh1_pos1.Trim + vMesh1_pos2.Trim


                                    ' The listed cell's centre is stored in the MESH3 pair before
                                    ' the raw cell holding it is looked up.
                                    If Me.Select_Mesh3(vMesh_Data, modComParameter.gLoad_MeshData3) = True Then
                                        Me.gIdoDataCenter_MESH3 = Me.gIdo_XYData_MESH(ii)
                                        Me.gKeidoDataCenter_MESH3 = Me.gKeido_XYData_MESH(jj)

                                        Me.Find_Mesh_DataIndex(Me.gIdoDataCenter_MESH3, Me.gKeidoDataCenter_MESH3, vIdo_IdxZanBan, vKeido_IdxZanBan)
                                        vWriteStream.Write("," + Me.gRain_Data(vIdo_IdxZanBan, vKeido_IdxZanBan).ToString.Trim)
                                    End If
                                Next jj
                                If modComParameter.gEXEC_Stop_Flag = True Then
                                    Exit For
                                End If
                            Next ii
                            vWriteStream.WriteLine("")
                            Application.DoEvents()

                            vWriteStream.Close()
                            vWriteStream = Nothing
                        End If

                    Catch ex As Exception
                        vRet = -2
                        Return vRet
                    End Try

                    ' Advancing by this block's own count is the same as advancing by 80 for every
                    ' full block; only the last block can be shorter, and the loop ends after it.
                    vKeido_Idx_Start = vKeido_Idx_Start + vKeido_Cnt
                Next nn
                vIdo_Idx_Start = vIdo_Idx_Start + vIdo_Cnt
            Next kk

        End If
        vWriteStream = Nothing

        Return vRet
    End Function

    ' ファイル移動
    Public Function Move_File_Data(ByVal aFileName As String) As Integer
        ' Moves a file into year\month\day folders under its own directory; the year folder gets
        ' the prefix O_ when gOKINAWA_FLAG is nonzero. The date parts come from the last grid
        ' read, so a read must come before the move. Returns -1 if the folders cannot be made and
        ' -2 if the move fails, for example when a file of that name is already in the day folder.
        Dim vRet As Integer = 0

        Dim vWorkDirectory As String

        Dim vFileName As String
        Dim vNewPath As String

        Try
            vWorkDirectory = Me.Get_Directory_Name(aFileName)

            vFileName = Me.Get_File_Name(aFileName)

            '--- save folderへファイルを移動する
            If gOKINAWA_FLAG = 0 Then
                vWorkDirectory = vWorkDirectory + "\" + Me.gRAP_DateYYYY.Trim
            Else
                vWorkDirectory = vWorkDirectory + "\O_" + Me.gRAP_DateYYYY.Trim
            End If
            If Directory.Exists(vWorkDirectory) = False Then
                System.IO.Directory.CreateDirectory(vWorkDirectory)
            End If

            vWorkDirectory = vWorkDirectory + "\" + Me.gRAP_DateMMMM.Trim
            If Directory.Exists(vWorkDirectory) = False Then
                System.IO.Directory.CreateDirectory(vWorkDirectory)
            End If

            vWorkDirectory = vWorkDirectory + "\" + Me.gRAP_DateDDDD.Trim
            If Directory.Exists(vWorkDirectory) = False Then
                System.IO.Directory.CreateDirectory(vWorkDirectory)
            End If

            vNewPath = vWorkDirectory + "\" + vFileName.Trim

            Application.DoEvents()
        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        Try
            ' File.Move keeps the file name; only the folder changes.
            File.Move(aFileName, vNewPath)

            Application.DoEvents()
        Catch ex As Exception
            vRet = -2
            Return vRet
        End Try

        Return vRet
    End Function

    '-----


    Public Function Japan_To_World(ByVal aIdo As Double, ByVal aKeido As Double, ByRef aOutIdo As Double, ByRef aOutKeido As Double) As Integer
        ' Affine shift of one point: each output mixes both inputs with fixed coefficients and
        ' adds an offset. The results come back through the ByRef arguments, and the return value
        ' is 0.
        Dim vRet As Integer = 0
        Dim p_Ido As Double = aIdo
        Dim p_Keido As Double = aKeido

        Try
            aOutIdo = p_Ido - (p_Ido * 0.00010695#) + (p_Keido * 0.000017464) + 0.0046017
            ' The longitude term reads aIdo, which equals p_Ido, so both outputs depend only on
            ' the original inputs and the order of the two lines does not matter.
            aOutKeido = p_Keido - (aIdo * 0.000046038) - (p_Keido * 0.000083043) + 0.01004

            Application.DoEvents()
        Catch ex As Exception
            vRet = -1

            Return vRet
        End Try

        Return vRet
    End Function

    '--- Inverse Affine Transformation  (Ellipsoid WGS84->BESSEL)
    '--- 測地系の座標変換
    Public Function World_To_Japan(ByVal aIdo As Double, ByVal aKeido As Double, ByRef aOutIdo As Double, ByRef aOutKeido As Double) As Integer
        Dim vRet As Integer = 0
        Dim p_Ido As Double = aIdo
        Dim p_Keido As Double = aKeido

        Try
            ' The terms here have the opposite signs of Japan_To_World's, and each output again
            ' depends only on the ByVal inputs.
            aOutIdo = p_Ido + (p_Ido * 0.00010696#) - (p_Keido * 0.000017467) - (0.004602)
            aOutKeido = p_Keido + (aIdo * 0.000046047) + (p_Keido * 0.000083049) - (0.010041)

            Application.DoEvents()
        Catch ex As Exception
            vRet = -1
            Return vRet
        End Try

        Return vRet
    End Function


    ' AppData内のフォルダパス取得
    Public Function Get_UserPath() As String
        ' Per-user application-data folder for the application name from modComParameter, created
        ' when missing. Read_RAP_DataFile writes its command file here and starts the decoder from
        ' here.
        Dim ret As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\MISSION\" + modComParameter.gAppName_String

        If Directory.Exists(ret) = False Then
            System.IO.Directory.CreateDirectory(ret)
        End If

        Return ret.Trim
    End Function
    Public Function Get_Directory_Name(ByRef aPath As String) As String
        ' Path.GetDirectoryName drops the last part of the path: C:\rap\J0701.csv gives C:\rap,
        ' and a root such as C:\ gives Nothing. The ByRef parameter is only read.
        Return Path.GetDirectoryName(aPath)
    End Function

    ' ファイル名のみを取得する
    Public Function Get_File_Name(ByRef aPath As String) As String
        ' C:\rap\J0701.csv gives J0701.csv.
        Return Path.GetFileName(aPath)
    End Function

    ' 拡張子を除いたファイル名のみを取得する
    Public Function Get_File_Name_Without(ByRef aPath As String) As String
        ' C:\rap\J0701.csv gives J0701.
        Return Path.GetFileNameWithoutExtension(aPath)
    End Function

    ' フォルダ内のサブフォルダを取得
    Public Sub RAP_GetSubfolders(ByVal folderName As String, ByRef subFolders() As String, ByRef aM As Long)
        ' Appends every folder below folderName, depth first, to subFolders starting at index aM,
        ' and leaves aM as the new count; callers start with aM = 0. After each level the first aM
        ' entries are sorted, so when the outermost call returns, the whole list is in order, with
        ' each parent before its children because it is their prefix. A folder that cannot be
        ' listed throws out of the whole walk.
        Dim subDir As String

        ' 引数のフォルダのサブフォルダを取得する
        For Each subDir In System.IO.Directory.GetDirectories(folderName)

            ' The array grows by one slot per folder with Preserve, so earlier entries, including
            ' any below the starting aM, are kept.
            ReDim Preserve subFolders(aM)
            subFolders(aM) = Trim(subDir)
            aM = aM + 1

            ' サブフォルダのそれぞれについてフォルダを取得する（再帰）
            RAP_GetSubfolders(subDir, subFolders, aM)

            Application.DoEvents()

        Next subDir

        ' フォルダの名前順にする
        Dim al As New ArrayList()

        Dim M As Integer

        ' The entries are copied into an ArrayList, sorted with its default comparison, and
        ' written back over the first aM slots.
        For M = 0 To aM - 1
            al.Add(subFolders(M))
        Next

        al.Sort()

        For M = 0 To aM - 1
            subFolders(M) = Trim(al(M))
            Application.DoEvents()
        Next

        al = Nothing
    End Sub

    ' フォルダ内の特定の拡張子のファイル
    ' 日本時刻と世界時刻の付加ファイルをはじく
    Public Sub RAP_GetAllFiles(ByVal folder As String, _
                               ByVal searchPattern As String, _
                               ByRef files() As String, _
                               ByRef aM As Long)

        ' Adds files from the top folder only whose path contains ".RAP" or ".CSV" (in any case),
        ' chosen from the pattern. The name without extension must also contain
        ' an upper-case "J" or "O". Any exception is swallowed and leaves the list as built so
        ' far.
        Dim vFile As String
        Dim i As Integer

        ' The extension is chosen from searchPattern and needs a position above 0, so *.rap and
        ' *.csv both qualify. A pattern that names neither keeps .RAP.
        Dim searchExt As String = ".RAP"
        If searchPattern.IndexOf("rap") > 0 Or searchPattern.IndexOf("RAP") > 0 Then
            searchExt = ".RAP"
        ElseIf searchPattern.IndexOf("csv") > 0 Or searchPattern.IndexOf("CSV") > 0 Then
            searchExt = ".CSV"
        End If

        Try
            '--- フォルダ直下のファイル検索
            Dim fileList As String() = Directory.GetFiles(folder, searchPattern)
            For Each vFile In fileList

                ' 追加するファイルの拡張子が searchExt と一致しているか調べる
                Dim cx As Integer = 0

                ' With the upper-case check first, any mix of case in the extension is found.
                i = Trim(vFile).ToUpper.IndexOf(searchExt)
                If i > 0 Then cx = 1

                i = Trim(vFile).IndexOf(searchExt.ToLower)
                If i > 0 Then cx = 1


                Dim aFlag As Boolean
                Dim vFname As String = Me.Get_File_Name_Without(Trim(vFile))


                If cx = 1 Then
                    ' The J or O test is case-sensitive and looks only at the name without its
                    ' extension: J0701.RAP is kept, while j0701.RAP and X0701.RAP are skipped.
                    aFlag = vFname.IndexOf("J") >= 0 Or vFname.IndexOf("O") >= 0
                    If aFlag = True Then
                        ' Same growth rule as in RAP_GetSubfolders: one slot per kept file, and aM
                        ' ends as the count.
                        ReDim Preserve files(aM)
                        files(aM) = Trim(vFile)
                        aM = aM + 1
                    End If
                End If

                Application.DoEvents()
            Next vFile

        Catch ex As Exception

        End Try

    End Sub

    '---

    '   座標からMESH1単位を計算
    '   aIdoData    -
    '   aKeidoData  -
    '   返り値 MESH1コード
    '   
    Private Function Convert_Mesh1(ByVal aIdoData As Integer, _
                                   ByVal aKeidoData As Integer) As String
        ' Turns a mesh row and column index into a four-digit code over the fixed 48 to 20 and 118
        ' to 150 degree spans. The latitude step is negative, (20 − 48) / 3360 = −1/120 degree,
        ' and the longitude step is 32 / 2560 = 1/80 degree. The added 80 rows move from the
        ' block's northern edge to its southern edge, 2/3 degree lower. Row 1360 gives 48 −
        ' 1440/120 = 36.0, and times 1.5 that is 54; column 1680 gives 118 + 21 = 139, whose last
        ' two digits are 39. The code is 5439, and anything that throws gives an empty string.
        Convert_Mesh1 = ""

        Try
            Dim vIdoCnt As Integer
            Dim vKeidoCnt As Integer

            vIdoCnt = Me.gIdo_Cnt_MESH
            vKeidoCnt = Me.gKeido_Cnt_MESH

            Dim vDataIdo_START As Double
            Dim vDataIdo_END As Double
            Dim vDataKeido_START As Double
            Dim vDataKeido_END As Double

            Dim vDt_Ido As Double
            Dim vDt_Keido As Double

            Dim vDataIdo As Double
            Dim vDataKeido As Double

            Dim vDataIdo_Str As String
            Dim vDataKeido_Str As String

            '--- MESH1の緯度、経度の最大エリアは 所定の総数で指定されている
            vDataIdo_START = 48.0#
            vDataIdo_END = 20.0#

            vDataKeido_START = 118.0#
            vDataKeido_END = 150.0#

            ' Each step is the span divided by the mesh count, so the mesh counts set in the
            ' constructor fix the size of one row and one column here.
            vDt_Ido = (vDataIdo_END - vDataIdo_START) / vIdoCnt
            vDt_Keido = (vDataKeido_END - vDataKeido_START) / vKeidoCnt


            '--- 指定格子点のMesh1単位を求める
            vDataIdo = vDataIdo_START + (vDt_Ido * aIdoData) + (vDt_Ido * 80.0#) '--- ちょっと微妙
            vDataKeido = vDataKeido_START + (vDt_Keido * aKeidoData)

            ' CInt rounds to the nearest whole number, so a product such as 53.9999999 caused by
            ' floating-point steps still gives 54.
            vDataIdo_Str = (CInt(vDataIdo * 1.5)).ToString.Trim

            vDataKeido_Str = (CInt(vDataKeido)).ToString.Trim
            ' Only the last two digits of the whole-degree longitude are kept, for example 139
            ' gives 39 and 118 gives 18.
            vDataKeido_Str = vDataKeido_Str.Substring(vDataKeido_Str.Length - 2, 2) '--- 右側から２桁取り出す

            Convert_Mesh1 = vDataIdo_Str.Trim + vDataKeido_Str.Trim
            Exit Function
        Catch ex As Exception
            Convert_Mesh1 = ""
        End Try
    End Function

    '   座標からMESH2単位を計算
    '   aIdoData    -
    '   aKeidoData  -
    '   返り値 MESH2コード
    '      
    Private Function Convert_Mesh2(ByVal aIdoS As Integer, ByVal aIdoE As Integer, ByVal aKeidoS As Integer, ByVal aKeidoE As Integer, _
                                    ByVal aIdoIdx As Integer, _
                                   ByVal aKeidoIdx As Integer) As String
        ' Two digits for a cell within its 80-by-80 block: the tens of the row offset, counted up
        ' from the south, and the tens of the column offset, counted from the west. Row offset 25
        ' gives 7 − 2 = 5 and column offset 37 gives 3, so the result is 53. Each digit pair
        ' covers 10 by 10 mesh cells, which is 5 by 7.5 minutes with the default counts.
        Convert_Mesh2 = ""
        Try

            '--- 番号が大きいほうが座標になる

            ' idoデータをmesh2で分ける: 0-28 7-aIdoIdex
            Dim v13 As Integer = 7 - Int((aIdoIdx - aIdoS) * 0.1)
            ' keidoデータをmeshで分ける: 0-79 0-aKeidoIdex
            Dim v24 As Integer = Int((aKeidoIdx - aKeidoS) * 0.1)

            ' Both parts are single digits as long as the offsets stay below 80, which the 80-cell
            ' blocks of Get_Aria_RainData3 ensure.
            Convert_Mesh2 = (v13).ToString.Trim + (v24).ToString.Trim

        Catch ex As Exception
            Convert_Mesh2 = ""
        End Try
    End Function

    ' ヘッダー文字列
    Private Function Convert_Mesh3(ByVal aIdoS As Integer, ByVal aIdoE As Integer, ByVal aKeidoS As Integer, ByVal aKeidoE As Integer, _
                                    ByVal aIdoIdx As Integer, _
                                   ByVal aKeidoIdx As Integer) As String
        ' Two digits for one mesh cell within its 10-by-10 square. The first is 9 minus the units
        ' of the row offset, so it counts up from the south; the second is the units of the column
        ' offset. Row offset 25 gives 9 − 5 = 4 and column offset 37 gives 7, so the result is 47,
        ' one pair per cell of 30 by 45 seconds with the default counts.
        Convert_Mesh3 = ""
        Try
            '--- 番号が大きいほうが座標になる
            Dim v13 As Integer = Int((aIdoIdx - aIdoS) * 0.1)
            Dim v24 As Integer = Int((aKeidoIdx - aKeidoS) * 0.1)

            Dim v1 As Integer
            Dim v2 As Integer

            ' Subtracting ten times the tens digit leaves the units of each offset: 25 − 20 = 5
            ' and 37 − 30 = 7.
            v1 = 9 - ((aIdoIdx - aIdoS) - (v13 * 10))
            v2 = (aKeidoIdx - aKeidoS) - (v24 * 10)

            Convert_Mesh3 = v1.ToString.Trim + v2.ToString.Trim

        Catch ex As Exception
            Convert_Mesh3 = ""
        End Try

    End Function


    ' MESHデータの中から上位のMESH1単位のデータがあるか？選択する
    Private Function Select_Mesh1(ByVal aMesh_Num1 As String, ByRef aLoad_MeshData() As String) As Boolean
        ' True when some non-blank entry starts with the four-digit block code. Entries are
        ' trimmed, and dashes do not matter here because they come after the first four characters
        ' of an entry such as 5439-53-47. A null list, or a non-blank entry shorter than four
        ' characters met before a match, ends the search with False.
        Select_Mesh1 = False

        Try

            Dim i As Integer

            For i = 0 To aLoad_MeshData.Length - 1
                If aLoad_MeshData(i).Trim <> "" Then
                    If aMesh_Num1.Trim = aLoad_MeshData(i).Trim.Substring(0, 4) Then
                        Select_Mesh1 = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Select_Mesh1 = False
        End Try
    End Function

    Private Function Select_Mesh2(ByVal aMesh_Num2 As String, ByRef aLoad_MeshData() As String) As Boolean
        ' Dashes are removed before the comparison, so 5439-53-47 becomes 54395347 and matches the
        ' six-digit code 543953 on its first six characters. A non-blank entry shorter than six
        ' digits met before a match ends the search with False.
        Select_Mesh2 = False

        Try

            Dim i As Integer
            Dim vMeshData As String

            '--- MESH2データと格子点データのマッチング
            For i = 0 To aLoad_MeshData.Length - 1
                vMeshData = aLoad_MeshData(i).Trim
                vMeshData = vMeshData.Replace("-", "")
                If vMeshData.Trim <> "" Then
                    If aMesh_Num2.Trim = vMeshData.Trim.Substring(0, 6) Then
                        Select_Mesh2 = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Select_Mesh2 = False
        End Try
    End Function

    Private Function Select_Mesh3(ByVal aMesh_Num3 As String, ByRef aLoad_MeshData() As String) As Boolean
        ' Same test on eight digits, so 5439-53-47 matches only the cell code 54395347; an entry
        ' shorter than eight digits met before a match ends the search with False.
        Select_Mesh3 = False

        Try

            Dim i As Integer
            Dim vMeshData As String

            For i = 0 To aLoad_MeshData.Length - 1
                vMeshData = aLoad_MeshData(i).Trim
                vMeshData = vMeshData.Replace("-", "")

                If vMeshData.Trim <> "" Then
                    If aMesh_Num3.Trim = vMeshData.Trim.Substring(0, 8) Then
                        Select_Mesh3 = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Select_Mesh3 = False
        End Try
    End Function

    '--- メッシュパラメータ作成
    Public Function Make_IdoKeido_Mesh() As Boolean
        ' Fills the mesh axes with cell centres: latitude index 0 is the northern row and
        ' longitude index 0 the western column, each half a cell in from its edge. With the
        ' defaults, the first latitude is 20 + 3359.5/120 ≈ 47.9958 and the last is 20 + 0.5/120 ≈
        ' 20.0042; the first longitude is 118 + 0.5/80 = 118.00625. The return value stays False
        ' even after the axes are filled.
        Dim i As Integer
        Dim vRet As Boolean = False

        Dim vDataIdo_START As Double
        Dim vDataIdo_END As Double
        Dim vDataKeido_START As Double
        Dim vDataKeido_END As Double

        vDataIdo_START = 48.0#
        vDataIdo_END = 20.0#

        vDataKeido_START = 118.0#
        vDataKeido_END = 150.0#

        ReDim Me.gKeido_XYData_MESH(gKeido_Cnt_MESH)
        ReDim Me.gIdo_XYData_MESH(gIdo_Cnt_MESH)

        Me.gIdo_Delta_MESH = Math.Abs(vDataIdo_END - vDataIdo_START) / Me.gIdo_Cnt_MESH
        Me.gKeido_Delta_MESH = Math.Abs(vDataKeido_END - vDataKeido_START) / Me.gKeido_Cnt_MESH

        ' Writing to index Cnt − 1 − i reverses the order, so the axis runs north to south like
        ' the raw grid, which is what the range scans and Convert_Mesh1 expect.
        For i = 0 To Me.gIdo_Cnt_MESH - 1
            '--- 要素数が80の時、0-79の中央がIdo_Startである -------------
            Me.gIdo_XYData_MESH(Me.gIdo_Cnt_MESH - 1 - i) = vDataIdo_END + ((i + 1) - 0.5) * Me.gIdo_Delta_MESH
        Next i

        For i = 0 To Me.gKeido_Cnt_MESH - 1
            Me.gKeido_XYData_MESH(i) = vDataKeido_START + ((i + 1) - 0.5) * Me.gKeido_Delta_MESH
        Next i

        ' Taken from neighbouring entries rather than from the deltas, so the latitude step
        ' carries the minus sign of the north-to-south order.
        Me.gIdo_Dt_MESH = Me.gIdo_XYData_MESH(1) - Me.gIdo_XYData_MESH(0)
        Me.gKeido_Dt_MESH = Me.gKeido_XYData_MESH(1) - Me.gKeido_XYData_MESH(0)

        Return vRet
    End Function

    '   メッシュ格子点内に座標があるか調べる
    '   aIdoDataCenter_MESH3
    '   aKeidoDataCenter_MESH3
    '
    Private Sub Find_Mesh_DataIndex(ByVal aIdoDataCenter_MESH3 As Double, ByVal aKeidoDataCenter_MESH3 As Double, ByRef aipIdx As Integer, ByRef ajpIdx As Integer)
        ' Finds the raw grid row and column whose extent, the centre plus and minus half of
        ' gIdo_Dt or gKeido_Dt, contains the given point, scanning both axes from index 0. The
        ' first match wins, so a point on a shared edge goes to the lower index. With longitudes
        ' 139.0 and 139.1 and gKeido_Dt 0.1, the point 139.05 falls in column 0. When nothing
        ' matches, the index stays 0.
        Dim i As Integer
        Dim vStartIdo As Double
        Dim vEndIdo As Double
        Dim vStartKeido As Double
        Dim vEndKeido As Double
        Try
            aipIdx = 0

            For i = 0 To Me.gIdo_Cnt - 1
                vStartIdo = Me.gIdo_XYData(i) - Me.gIdo_Dt * 0.5
                vEndIdo = Me.gIdo_XYData(i) + Me.gIdo_Dt * 0.5

                ' The latitude test needs centre − Dt/2 to be at or above the point and centre +
                ' Dt/2 to be at or below it. This holds for a negative gIdo_Dt, the sign of a
                ' latitude axis running north to south.
                If vStartIdo >= aIdoDataCenter_MESH3 And _
                    aIdoDataCenter_MESH3 >= vEndIdo Then
                    aipIdx = i
                    Exit For
                End If

                Application.DoEvents()
            Next i

            ajpIdx = 0

            For i = 0 To Me.gKeido_Cnt - 1
                vStartKeido = Me.gKeido_XYData(i) - Me.gKeido_Dt * 0.5
                vEndKeido = Me.gKeido_XYData(i) + Me.gKeido_Dt * 0.5

                ' Longitude uses the usual order, lower bound first, for a positive step running
                ' west to east.
                If vStartKeido <= aKeidoDataCenter_MESH3 And _
                    aKeidoDataCenter_MESH3 <= vEndKeido Then
                    ajpIdx = i
                    Exit For
                End If

                Application.DoEvents()
            Next i
        Catch ex As Exception

        End Try

    End Sub
End Class
