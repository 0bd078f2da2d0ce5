/*
 * Runs one decode of a RAP file without showing a window. On load it checks for a licence key,
 * reads an input path, an output path and a slice index from cmdrap.txt in the per-user folder,
 * deletes that file, and passes the values to Read_RAP_File in RapFileLib2.dll. Without a key,
 * only file names that Demo_CheckDate accepts are decoded. The working directory points at the
 * user folder during the run and is restored before the process exits with 0, or with 1 if any
 * step threw.
 */
using SirialNumbers;
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using RapCmd.Properties;

namespace GribCmd
{
    public class frm_main : System.Windows.Forms.Form
    {
        private System.ComponentModel.IContainer components = null;

        public frm_main()
        {
            InitializeComponent();
        }
        clsSirialNumbers SirialNumbers = new clsSirialNumbers();

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(310, 73);
            this.Name = "frm_main";
            this.Text = "Form1";
            this.Load += new System.EventHandler(this.frm_main_Load);
            this.ResumeLayout(false);
        }

        //*******************************************
        //  Dll 関数
        //*******************************************
        [DllImport("RapFileLib2.dll")]
        public static extern int Read_RAP_File(String aCommand, String aInFile, String aOutFile, int aHourIndex);

        /// <summary>
        /// Public and static so the tests can call it in-process; they expect 24 for their sample
        /// file and a negative result for a file that does not exist.
        /// </summary>
        [DllImport("RapFileLib2.dll")]
        public static extern int Get_TimeIndex_Count(String aInFile);

        //*******************************************
        //  変数
        //*******************************************

        private clsCreateIniFile IniFile = new clsCreateIniFile();

        //*******************************************
        //  処理
        //*******************************************
        private void frm_main_Load(object sender, EventArgs e)
        {
            this.Visible = false;

            // Both forms of the working directory are saved so the finally block can restore each
            // one after the user folder has been made current.
            String sCurrent_Directory = System.Environment.CurrentDirectory;
            String sCurrent_Directory2 = System.IO.Directory.GetCurrentDirectory();

            String sFile_Name;
            String sDir_Name;
            String sClmn;
            String sCmd_Filepath;
            StreamReader sr;
            // A command that fails ends the program with 1, so its caller can tell.
            int iExitCd = 0;

            try
            {
                sFile_Name = "";
                sDir_Name = "";
                sClmn = "";

                Application.DoEvents();

                // Only a key-check result of 1 clears gVersion_Demo; 0 or any other value leaves
                // the program in trial mode.
                Int32 iRetCd = 0;

                //*******************************************
                // 専用ロック形認証処理
                //*******************************************
                iRetCd = SirialNumbers.Sirial_Numbers(clsComParameter.gTyrSirialGrup, ref clsComParameter.gTyrSirialNumber, "TORSATO");

                // デモモード設定
                if (iRetCd == 1)
                {
                    //製品版
                    clsComParameter.gVersion_Demo = false;
                }
                else
                {
                    //デモ版
                    clsComParameter.gVersion_Demo = true;
                }

                System.Environment.CurrentDirectory = clsComParameter.Get_UserPath();
                System.IO.Directory.SetCurrentDirectory(clsComParameter.Get_UserPath());

                sCmd_Filepath = Get_UserPath() + "\\cmdrap.txt";

                using (sr = new StreamReader(sCmd_Filepath, System.Text.Encoding.Default))
                {
                    // The lines are read in order as input file, output file and slice index. If
                    // the file has fewer lines, the later values are null, int.Parse throws, and
                    // the exit code becomes 1.
                    sFile_Name = sr.ReadLine();
                    sDir_Name = sr.ReadLine();
                    sClmn = sr.ReadLine();
                    sr.Close();
                    sr.Dispose();
                    sr = null;
                }

                Application.DoEvents();

                // The file is deleted before decoding, so each command file drives one run only; a
                // second start without a new file throws and ends with 1.
                System.IO.File.Delete(sCmd_Filepath);
                Application.DoEvents();

                // ライセンスチェック処理
                if (clsComParameter.gVersion_Demo == false)
                {
                    //製品版
                    Read_RAP_File("NORRATIA", sFile_Name, sDir_Name, int.Parse(sClmn));
                }
                else
                {
                    //デモ版
                    if (Demo_CheckDate(sFile_Name) == true)
                    {
                        // In trial mode, a file that fails the date check is skipped without any
                        // message, and the exit code stays 0.
                        Read_RAP_File("NORRATIA", sFile_Name, sDir_Name, int.Parse(sClmn));
                    }
                }
                Application.DoEvents();
            }
            catch (Exception err)
            {
                String str = err.Message;
                iExitCd = 1;
            }
            finally
            {
                System.Environment.CurrentDirectory = sCurrent_Directory;
                System.IO.Directory.SetCurrentDirectory(sCurrent_Directory2);

                // Because Exit is called inside finally, the process ends on every path and Load
                // never returns. The return value of Read_RAP_File is not read, so only a thrown
                // exception changes the exit code.
                System.Environment.Exit(iExitCd);
            }
        }

        //Application Name フォルダ作成
        private static String Get_UserPath()
        {
            String conlPath;

            // Creates the folder if it is missing, so the command file path always has a parent
            // folder.
            conlPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\MISSION" + "\\" + clsComParameter.gAppName_String;
            if (System.IO.Directory.Exists(conlPath) == false)
            {
                System.IO.Directory.CreateDirectory(conlPath);
            }

            return conlPath;
        }

        /// <summary>
        /// Returns true only in two cases. For a .RAP name, the character at index 5 is the year
        /// field, with A, B and C mapped to "10", "11" and "12", and the two characters at index 6
        /// are the day. For a .CSV name, the year is two characters at index 4 and the day is two
        /// at index 6. The name passes when the year is "1" or "01" and the day is "01". J2003101
        /// gives "1" and "01" and passes; J2003102 gives day "02" and fails.
        /// </summary>
        private bool Demo_CheckDate(String aFilePath)
        {
            bool bRtn = false;
            try
            {
                String sFileName = clsComParameter.Get_File_Name(aFilePath);
                String sLicense_Year = "";
                String sLicense_Day = "";
                String sExt = clsComParameter.Get_File_GetExtension(aFilePath);
                sExt = sExt.ToUpper();
                sExt = sExt.Replace(".", "");
                //拡張子がRAPの場合
                if (sExt.Trim() == "RAP")
                {
                    sLicense_Year = sFileName.Substring(5, 1);
                    if (sLicense_Year.Trim()== "A")
                    {
                        sLicense_Year = "10";
                    }
                    if (sLicense_Year.Trim() == "B")
                    {
                        sLicense_Year = "11";
                    }
                    if (sLicense_Year.Trim() == "C")
                    {
                        sLicense_Year = "12";
                    }


                    sLicense_Day = sFileName.Substring(6, 2);
                }
                else if (sExt.Trim() == "CSV")
                {
                    sLicense_Year = sFileName.Substring(4, 2);
                    sLicense_Day = sFileName.Substring(6, 2);
                }
                // Any other extension leaves both fields empty and returns false. A name too short
                // for Substring throws, and the catch also returns false.
                if (sLicense_Year.Trim() == "1" && sLicense_Day.Trim() == "01")
                {
                    bRtn = true;
                }
                else if (sLicense_Year.Trim() == "01" && sLicense_Day.Trim() == "01")
                {
                    bRtn = true;
                }
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
            }
            return bRtn;
        }
    }
}
