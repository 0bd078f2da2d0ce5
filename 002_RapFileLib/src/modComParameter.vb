Imports System.Drawing

''' <summary>
''' Module members are shared process-wide and reachable without qualification, so any form's change
''' is seen by every later reader.
''' </summary>
Public Module modComParameter


    'バージョン情報
    Public gVersion_String As String      '表示用のバージョン
    Public gVer_String As String

    ''' <summary>
    ''' A Boolean starts False, so demo mode stays off until startup sets it.
    ''' </summary>
    Public gVersion_Demo As Boolean       'DemoVer(TRUE)
    Public gAppName_String As String      'アプリ名称
    Public gProtect_Flag As String        'プロテクトフラグ

    Public gDemo_LastDate As String       '制限日
    Public gTyrSirialGrup As String       '登録識別コード(グループ）
    Public gTyrSirialNumber As String     '登録識別コード(個別ナンバー）

    Public gMESH_ONOFF_FLAG As Boolean                'メッシュデータ設定がある？
    Public gToolTip_Help As Boolean                   'AutoToolTipヘルプ

    Public DEF_OUTPUT_DIR As String                   'EXE Locat Path

    Public gAppPath As String                         '起動時のパス
    Public gStdDir As String                          '標準フォルダ

    Public gOpenDlgTitle As String                    'ファイルダイアログのタイトル
    Public gOpenDlgFormat As String                   'ファイルダイアログの拡張子
    Public gOpenDlgFormat1 As String                  'ファイルダイアログの拡張子2

    Public gNow_CSV_File As String                    'CSV出力ファイル名（絶対パス）

    ''' <summary>
    ''' A Date starts at its minimum value until assigned, so an unset period still compares as a
    ''' valid date.
    ''' </summary>
    Public gDATA_DateSt As Date                       'データ期間(Start)
    Public gDATA_DateEd As Date                       'データ期間(End)

    'データ参照ディレクトリ
    Public glblSubFile As String                      '出力ファイル名
    Public glblDir As String                          '出力先ディレクトリ名
    Public glblDir2 As String                         '出力先ディレクトリ名2
    Public glblOutType As String                      '出力ファイルタイプ名
    Public glblOutTypeIdx As Integer                  '出力ファイルタイプIndex
    Public glblOutTimeDirType As Integer              '出力日付ディレクトリタイプ(0:出力しない 1:出力する）

    Public glblDIdo As String                         '緯度
    Public glblDKeido As String                       '経度
    Public glblJapan2World As String                  '日本測地系←→世界測地系
    Public glblJapan2WorldIdx As Integer              '日本測地系←→世界測地系Index
    Public glblDelFlag As String                      '削除データの許可
    Public glblDelFlagIdx As Integer                  '削除データの許可

    ''' <summary>
    ''' These corrected range bounds are kept as text; the numeric working bounds are the Double
    ''' fields further down.
    ''' </summary>
    Public glblDateSt As String                       '期間指定case by case後の補正(開始)
    Public glblDateEd As String                       '期間指定case by case後の補正(終了)

    Public glblIdoSt As String                        '範囲指定case by case後の補正(緯度開始)
    Public glblIdoEd As String                        '範囲指定case by case後の補正(緯度終了)
    Public glblKeidoSt As String                      '範囲指定case by case後の補正(経度開始)
    Public glblKeidoEd As String                      '範囲指定case by case後の補正(経度終了)

    Public gOk_CancelFlag As Boolean                  '集計処理の中断(TRUE:中断)

    ''' <summary>
    ''' Split counts are held as text, so they must be parsed to numbers before any grid arithmetic.
    ''' </summary>
    Public gtxtIdoCnt As String                       '緯度の分割数
    Public gtxtKeidoCnt As String                     '経度の分割数

    '処理位置保存
    Public gLocationXY As Point                       'スタート時の位置

    '緯度,経度
    Public pIdoSt As Double                           '緯度　開始位置
    Public pIdoEd As Double                           '緯度　終了位置
    Public pKeidoSt As Double                         '経度　開始位置
    Public pKeidoEd As Double                         '経度　終了位置

    '処理中断フラグ(TRUE:処理中断)
    Public gEXEC_Stop_Flag As Boolean


    Public gSAVE_DirCSV_KillFlag As Boolean           '追加書込み時に二重集約を回避する場合のフラグデータワーク削除

    'ファイル名形式(CSV:1 , TAB:2)
    Public gCSV_FileType As Integer

    Public gVIEW_AppendData As Integer                '追加データ表示(1つのみ or データ追加)
    Public gVIEW_DateTimeSt As String                 '表示データスタート日時
    Public gVIEW_DateTimeEd As String                 '表示データ終了日時
    Public gVIEW_SET_DateTime As String               '表示日時指定
    Public gVIEW_BoxSize As Double                    '表示時のボックスサイズ階層

    '計算パラメータクラス定義
    Public ComParam As clsComParameter


    ' *************************************************************************************************
    '   メッシュデータ
    ' *************************************************************************************************
    Public gDEF_Mesh1Code() As String
    Public gDEF_MESH_TYPE As Integer
    Public gDEF_MESH_NAME1 As String
    ''' <summary>
    ''' Module-level arrays start as Nothing until loaded, so check them before reading Length or
    ''' indexing.
    ''' </summary>
    Public gLoad_MeshData1() As String
    Public gLoad_MeshData2() As String
    Public gLoad_MeshData3() As String               'メッシュコード情報


End Module
