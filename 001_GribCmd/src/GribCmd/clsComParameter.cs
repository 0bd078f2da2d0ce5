/*
 * Holds application-wide settings as public static fields and provides static helpers for paths,
 * ending processes, listing folders and files, deleting files and checking dates. The fields are
 * writable statics, so a change made anywhere is seen by every later reader. Get_UserPath builds
 * and creates the per-user folder that clsCreateIniFile also reads and writes. The listing helpers
 * take arrays and counts by ref and call Application.DoEvents in their loops, so they expect the
 * UI thread. The kill methods and Delete_FileAll turn exceptions into -1 or false, while
 * Delete_File, GetSubfolders and GetAllFiles let exceptions reach the caller.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Diagnostics;
using System.IO;
using System.Collections.Generic;

namespace GribCmd
{
    public class clsComParameter
    {
        /// <summary>
        /// Becomes the last folder name in the path built by Get_UserPath, so changing it moves
        /// where the ini file lives.
        /// </summary>
        public static String gAppName_String = "AMEDASRAP";
        public static String gVersion_String = "Norvale AMEDAS ソフトウェア Ver.4.01";

        //デモ版用追加コード
        public static Boolean gVersion_Demo = true;
        public static String gProtect_Flag = "NG";
        public static String gDemo_LastDate = "2014/03/03";
        public static String gTyrSirialGrup = "A111";//製品版シリアルの認識番号

        // 標準設定
        public static String gTyrSirialNumber = "";

        // ツールチップ表示
        public static Boolean gToolTip_Help = true;

        public static int DEF_FILEFOLDER_TYPE = 0; //フォルダ積算有り

        //パス
        public static String gAppPath = "";
        public static String gStdDir = "";
        public static String gOpenDlgTitle = "ファイルを指定してください。";
        /// <summary>
        /// Filters use the description|pattern pairs that OpenFileDialog.Filter expects, each
        /// offering one extension plus an all-files choice.
        /// </summary>
        public static String gOpenDlgFormat = "DAT files (*.DAT)|*.dat|All files (*.*)|*.*";
        public static String gOpenDlgFormat1 = "CSV files (*.CSV)|*.csv|All files (*.*)|*.*";


        /// <summary>
        /// Named aliases for System.Drawing colors; they are not readonly, so reassigning one
        /// affects every later use.
        /// </summary>
        public static Color WHITE_COLOR = Color.White;
        public static Color BLACK_COLOR = Color.Black;
        public static Color LIGHTGRAY_COLOR = Color.LightGray;
        public static Color ORANGE_COLOR = Color.Orange;
        public static Color RED_COLOR = Color.Red;
        public static Color BLUE_COLOR = Color.Blue;
        public static Color CRIMSON_COLOR = Color.Crimson;
        public static Color KHAKI_COLOR = Color.Khaki;
        public static Color MEDIUMSEAGREEN_COLOR = Color.MediumSeaGreen;
        public static Color MEDIUMBLUE_COLOR = Color.MediumBlue;
        public static Color DARKBLUE_COLOR = Color.DarkBlue;
        public static Color YELLOW_COLOR = Color.Yellow;
        public static Color LIME_COLOR = Color.Lime;


        // 標準設定
        public static String DEF_FILE_INI_FILE = @"C:\NORVALE_WORK";

        public static String DEF_INPUT_DIR = @"C:\NORVALE_DATA";
        public static String DEF_INPUT2_DIR = @"D:\NORVALE_DATA";
        public static String DEF_SAVE_DIR = @"D:\NORVALE_DATA";

        // ファイル存在チェック用
        public static String DEF_FILE_RESERVES_FILE = @"C:\NORVALE_WORK\AMEDAS_REMOTE\FILE_RESERVES.CSV";

        public static String gAbout_Str = "Norvale AMEDAS ソフトウェア" + Environment.NewLine + " ( Norvale AMEDAS )";

        //Application Name フォルダ作成
        public static String Get_UserPath()
        {
            String conlPath;  //出力先パス

            // Appends a fixed folder and gAppName_String to the current user's roaming
            // ApplicationData folder.
            conlPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\NorraTia" + @"\" + gAppName_String;
            // CreateDirectory also creates any missing parent folder, so callers can write into
            // the returned path straight away.
            if (System.IO.Directory.Exists(conlPath) == false)
            {
                System.IO.Directory.CreateDirectory(conlPath);
            }
            return conlPath;
        }

        //文字列のパス名を変更する
        public static String Change_Name(String aPath, String aName)
        {
            // Only the extension is replaced, for example data.csv with "bin" gives data.bin, and
            // a null aName removes the extension.
            return System.IO.Path.ChangeExtension(aPath, aName);
        }
        /// <summary>
        /// This and the following Get_ helpers pass straight to System.IO.Path, so its results and
        /// exceptions apply unchanged.
        /// </summary>
        public static String Get_Directory_Name(String aPath)
        {
            return System.IO.Path.GetDirectoryName(aPath);
        }
        public static String Get_File_Name(String aPath)
        {
            return System.IO.Path.GetFileName(aPath);
        }
        public static String Get_File_GetExtension(String aPath)
        {
            return System.IO.Path.GetExtension(aPath);
        }
        public static String Get_File_Name_Without(String aPath)
        {
            return System.IO.Path.GetFileNameWithoutExtension(aPath);
        }
        public static String Get_Path_Root(String aPath)
        {
            return System.IO.Path.GetPathRoot(aPath);
        }

        /// <summary>
        /// 指定されたプロセス名のプロセスをすべて強制終了するメソッド
        /// </summary>
        /// <param name="aProcName">プロセス名</param>
        /// <returns>成功すれば 0、失敗すれば -1</returns>
        public static int Kill_ProcessName(String aProcName)
        {
            Process[] topMostProcesses;

            // ProcessName has no .exe suffix, so aProcName must be given without it; both sides
            // are trimmed and compared ignoring case.
            try
            {
                // Process型の配列にすべてのプロセス情報を入れる
                topMostProcesses = Process.GetProcesses();

                //すべてのプロセスを一つずつ取り出して、プロセス名を調べる
                foreach (Process process in topMostProcesses)
                {
                    //プロセス名が同じならばプロセスを殺す
                    if (process.ProcessName.ToLower().Trim() == aProcName.ToLower().Trim())
                    {
                        //プロセスを殺す
                        if (KillProcess(process.Id) < 0)
                        {
                            // The first process that cannot be killed ends the scan, so later
                            // matches keep running and only -1 is reported.
                            return (-1);
                        }
                    }
                }
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
                return (-1);
            }
            // Also reached when nothing matched, so 0 does not mean a process was killed.
            return 0;
        }

        /// <summary>
        /// 指定されたプロセス名とプロセスIDのプロセスを強制終了するメソッド
        /// </summary>
        /// <param name="aProcName">プロセス名</param>
        /// <param name="aId">プロセスID</param>
        /// <returns>成功すれば 0、失敗すれば -1</returns>
        public static int Kill_ProcessName_Id(String aProcName, Int32 aId)
        {
            Process[] topMostProcesses;

            // Both name and id must match, so at most one process is killed, and a live id under
            // another name is left alone with 0 returned.
            try
            {
                // Process型の配列にすべてのプロセス情報を入れる
                topMostProcesses = Process.GetProcesses();

                //すべてのプロセスを一つずつ取り出して、プロセス名を調べる
                foreach (Process process in topMostProcesses)
                {
                    //プロセス名とID が同じならばプロセスを殺す
                    if (process.ProcessName.ToLower().Trim() == aProcName.ToLower().Trim() &&
                        process.Id == aId)
                    {
                        //プロセスを殺す
                        if (KillProcess(process.Id) < 0)
                        {
                            return (-1);
                        }
                    }
                }
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
                return (-1);
            }
            return 0;
        }

        //指定したプロセスIDのプロセスを強制終了するメソッド
        public static int KillProcess(int aProcId)
        {
            // GetProcessById throws for an unknown id and Kill throws on denied access or an
            // exited process, all giving -1; Kill does not wait, so the process may still be
            // ending when 0 returns.
            try
            {
                //プロセスIDを指定して、プロセスを取得する
                Process process = Process.GetProcessById(aProcId);

                //プロセスを強制的に終了させる
                process.Kill();
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
                //アクセスが拒否された場合はここに来る
                return (-1);
            }
            return 0;
        }

        //*************************************************
        //  サブフォルダとファイル名を取得
        //*************************************************
        //サブフォルダを含めたサブフォルダの取得
        public static void GetSubfolders(String folderName, ref String[] subFolders, ref int aCnt)
        {
            // サブフォルダを格納する変数

            subFolders = System.IO.Directory.GetDirectories(folderName, "*", System.IO.SearchOption.AllDirectories);
            // The recursive listing is copied to a list only to sort it, then written back into
            // the same array, so each parent path comes before its own subfolders.
            List<String> list = new List<String>();

            for (int i = 0; i < subFolders.Length; i++)
            {
                list.Add(subFolders[i]);

                // DoEvents keeps the form responsive, which also lets other event handlers run
                // before this method returns.
                Application.DoEvents();
            }
            list.Sort();

            for (int i = 0; i < list.Count; i++)
            {
                subFolders[i] = list[i];

                Application.DoEvents();
            }

            aCnt = subFolders.Length;

            list.Clear();
            list = null;
        }
        //指定したフォルダの検索条件に合致したファイルを返します（サブフォルダは調べない）
        // 第2引数：PC用*.BIN ハンディターミナル:*.rap or *.csv
        public static void GetAllFiles(String folder, String searchPattern, ref String[] files, ref int aCnt) 
        {
            // Appends rather than replaces: aCnt must equal the entries already in files, and on
            // return it is the new length. Example: files holds 2 paths with aCnt 2, the folder
            // has a.bin, b.BIN and c.txt, and the pattern is *.bin; both .bin files are appended,
            // giving 4 entries and aCnt 4.
            String[] tmpFiles2 = null;
            String[] tmpFiles1 = null;

            int tmpFileCnt2 = 0;
            int tmpBinFileCnt = 0;
            int i = 0;
            int j = 0;
            int k = 0;

            int iPosNum = 0;

            // Stays *.* when searchPattern names none of bin, rap or csv, which lets every listed
            // file through the checks below.
            String sTmpExt = "*.*";

            //拡張子を指定した場合 小文字と大文字の２つを処理するように変更
            if (searchPattern.IndexOf("bin") > 0 || searchPattern.IndexOf("BIN") > 0)
            {
                sTmpExt = ".BIN";
            }
            else if (searchPattern.IndexOf("rap") > 0 || searchPattern.IndexOf("RAP") > 0)
            {
                //RAPファイル
                sTmpExt = ".RAP";
            }
            else if (searchPattern.IndexOf("csv") > 0 || searchPattern.IndexOf("CSV") > 0)
            {
                //CSVファイル
                sTmpExt = ".CSV";
            }

            //指定したフォルダの検索条件に合致したファイルを返します（サブフォルダは調べない）
            tmpFiles1 = System.IO.Directory.GetFiles(folder, searchPattern, System.IO.SearchOption.TopDirectoryOnly);

            if (tmpFiles1.Length < 1)
            {
                return;
            }
            // The first pass only counts accepted files so the combined array can be sized once;
            // the second pass repeats the same test to copy them.
            for (i = 0; i < tmpFiles1.Length; i++)
            {
                tmpFileCnt2 = 0;
                iPosNum = tmpFiles1[i].ToUpper().IndexOf(sTmpExt);
                if (iPosNum > 0)
                {
                    tmpFileCnt2 = 1;
                }
                else
                {
                    iPosNum = tmpFiles1[i].IndexOf(sTmpExt.ToLower());
                    if (iPosNum > 0)
                    {
                        tmpFileCnt2 = 1;
                    }
                }
                if (sTmpExt.Trim() == "*.*")
                {
                    tmpFileCnt2 = 1;
                }

                if (tmpFileCnt2 == 1)
                {
                    tmpBinFileCnt = tmpBinFileCnt + 1;
                }
                Application.DoEvents();
            }
            tmpFiles2 = new String[1];
            tmpFiles2[0] = "";
            Array.Resize(ref tmpFiles2, aCnt + tmpBinFileCnt);
            try
            {
                // A null files is caught here and created later by Array.Resize, so passing null
                // with aCnt 0 returns just the matches.
                for (j = 0; j < files.Length; j++)
                {
                    tmpFiles2[j] = files[j];
                    Application.DoEvents();
                }
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
            }
            for (j = 0; j < tmpFiles1.Length; j++)
            {
                tmpFileCnt2 = 0;
                iPosNum = tmpFiles1[j].ToUpper().IndexOf(sTmpExt);
                if (iPosNum > 0)
                {
                    tmpFileCnt2 = 1;
                }
                else
                {
                    iPosNum = tmpFiles1[j].IndexOf(sTmpExt.ToLower());
                    if (iPosNum > 0)
                    {
                        tmpFileCnt2 = 1;
                    }
                }
                if (sTmpExt.Trim() == "*.*")
                {
                    tmpFileCnt2 = 1;
                }

                if (tmpFileCnt2 == 1)
                {
                    tmpFiles2[aCnt] = tmpFiles1[j].Trim();
                    aCnt = aCnt + 1;
                }
                Application.DoEvents();
            }
            // files is replaced by the combined array and aCnt is set to its full length.
            Array.Resize(ref files, tmpFiles2.Length);
            for (k = 0; k < tmpFiles2.Length; k++)
            {
                files[k] = tmpFiles2[k];
                Application.DoEvents();
            }
            aCnt = files.Length;
        }
        //*******************************************
        //  ファイルの削除
        //*******************************************
        public static void Delete_File(String stFilePath)
        {
            System.IO.FileInfo fi = new System.IO.FileInfo(stFilePath);
            // A missing file is ignored; a read-only one would make Delete throw, so attributes
            // are reset to Normal first, which also clears hidden and system flags.
            if (fi.Exists)
            {
                // ファイルの属性を調べて、読み取り専用属性があれば削除
                if ((fi.Attributes & System.IO.FileAttributes.ReadOnly) == System.IO.FileAttributes.ReadOnly)
                {
                    // 属性を標準にする
                    fi.Attributes = System.IO.FileAttributes.Normal;
                }
                fi.Delete();

            }
        }
        //*******************************************
        //  日付の存在確認
        //*******************************************
        public static Boolean IsDate(int iYear, int iMonth, int iDay)
        {
            int daycount;

            if (DateTime.MinValue.Year > iYear ||
                iYear > DateTime.MaxValue.Year)
            {
                return false;
            }

            // Year and month are checked before DaysInMonth because it throws outside 1 to 9999
            // and 1 to 12.
            if (DateTime.MinValue.Month > iMonth ||
                iMonth > DateTime.MaxValue.Month)
            {
                return false;
            }

            // Example: February in a non-leap year gives 28, so day 28 passes and day 29 fails;
            // day 0 fails because the minimum is 1.
            daycount = DateTime.DaysInMonth(iYear, iMonth);

            if (DateTime.MinValue.Day > iDay ||
                iDay > daycount)
            {
                return false;
            }

            return true;
        }
        //*******************************************
        //  ディレクトリ内の指定ファイルをすべて削除
        //*******************************************
        public static Boolean Delete_FileAll(String aFilePath, String aFileType)
        {
            // aFileType is a wildcard such as *.csv, matched only in aFilePath itself, not in
            // subfolders.
            try
            {
                foreach (String Filename
                            in System.IO.Directory.GetFiles(aFilePath.Trim(), aFileType.Trim()))
                {
                    // ファイルを削除する
                    System.IO.File.Delete(Filename);
                    Application.DoEvents();
                }
            }
            catch (Exception e)
            {
                // エラーが起こった場合は false を返す
                String str = e.Message;
                // The first failure, such as a read-only or locked file or a missing folder, stops
                // the loop; files already deleted stay deleted.
                return (false);
            }
            return true;
        }
    }
}
