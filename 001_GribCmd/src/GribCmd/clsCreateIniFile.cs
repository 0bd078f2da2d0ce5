/*
 * Reads and writes one value, PasswdKey in the System section of an ini file in the per-user
 * folder from clsComParameter.Get_UserPath, through the Win32 private-profile functions. Each call
 * builds the path and goes to the file directly, so nothing is cached between a write and a later
 * read. Both methods return 0 or -1 and show their own warning box when they catch an exception.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace GribCmd
{
    class clsCreateIniFile
    {
        /// <summary>
        /// Buffer size in characters; GetPrivateProfileString cuts a longer stored value to fit, at
        /// most 255 characters plus the terminator.
        /// </summary>
        const int BUFF_LEN = 256;

        //".ini"ファイルの中で使われている項目セクション名
        const string DESEC_SDF = "System";
        //".ini"ファイルの中で使われているキー名
        const string DESEC_KEY_PASSWD = "PasswdKey";
        //".ini"ファイル名
        const string INIFILE_NAME = @"GribFileLib.ini";

        [DllImport("kernel32.dll")]
        private static extern uint GetPrivateProfileString(
            string lpApplicationName,
            string lpKeyName,
            string lpDefault,
            StringBuilder StringBuilder,
            uint nSize,
            string lpFileName);
        [DllImport("kernel32.dll")]
        private static extern uint WritePrivateProfileString(
            string lpApplicationName,
            string lpEntryName,
            string lpEntryString,
            string lpFileName);


        //Ini ファイル読み込み
        public int ReadIniPasswd_Key(ref String aPasswd)
        {
            StringBuilder StrBuilder = null;
            int iRtn = 0;
            String sPath;


            sPath = clsComParameter.Get_UserPath();
            aPasswd = "";

            try
            {
                String sTemp;

                //".ini"ファイルのセクション読込み
                StrBuilder = new StringBuilder(BUFF_LEN);
                // A missing file, section or key yields the empty default, so aPasswd comes back
                // empty and 0 is still returned.
                GetPrivateProfileString
                    (DESEC_SDF,
                     DESEC_KEY_PASSWD,
                     "",
                     StrBuilder,
                     Convert.ToUInt32(StrBuilder.Capacity),
                     sPath + "\\" + INIFILE_NAME);

                sTemp = StrBuilder.ToString();
                // NUL characters become spaces so that Trim removes any at the ends along with
                // other whitespace.
                sTemp = sTemp.Replace(Convert.ToChar(0), ' ');
                aPasswd = sTemp.Trim();
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
                //メッセージボックス表示
                iRtn = -1;
                MessageBox.Show("File error '-290':" + Environment.NewLine + "It failed in reading .ini file.",
                    "File read error",
                     MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return (iRtn);
        }
        //Ini ファイル書き込み
        public int WriteIniPasswd_Key(String aPasswd)
        {
            int iRtn = 0;
            String sPath;

            sPath = clsComParameter.Get_UserPath();

            try
            {
                // The file and section are created when absent and an existing key is overwritten;
                // a null aPasswd throws on Trim and takes the -1 path.
                WritePrivateProfileString(
                                            DESEC_SDF,
                                            DESEC_KEY_PASSWD,
                                            aPasswd.Trim(),
                                            sPath + "\\" + INIFILE_NAME);
            }
            catch (Exception err)
            {
                String sMsg = err.Message;
                //メッセージボックス表示
                iRtn = -1;
                MessageBox.Show("File error '-291':" + Environment.NewLine + "It failed in writing .ini file.",
                    "File write error",
                     MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return (iRtn);
        }
    }
}
