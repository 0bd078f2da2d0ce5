/*
 * Runs the built executable the way its caller does and checks its output and exit code.
 * RunDecoder copies the executable and RapFileLib2.dll into the per-user folder, deletes earlier
 * output, writes the three-line command file and waits for the process to exit. Each test then
 * inspects the CSV, the command file or the exit code.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace GribCmd.Tests
{
    // R5000U.exe is run as RapFileControl.Read_RAP_DataFile runs it: cmdrap.txt in the user folder,
    // the program started from there with no arguments.
    public class R5000UTests
    {
        static readonly string AppDir = Path.GetDirectoryName(typeof(frm_main).Assembly.Location);
        /// <summary>
        /// This must be the same folder that the program's Get_UserPath builds, because the program
        /// reads cmdrap.txt only from there.
        /// </summary>
        static readonly string UserPath = Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MISSION", "AMEDASRAP");

        static string RunDecoder(string rapFile, int slice)
        {
            Directory.CreateDirectory(UserPath);
            foreach (var name in new[] { "R5000U.exe", "RapFileLib2.dll" })
                File.Copy(Path.Combine(AppDir, name), Path.Combine(UserPath, name), true);
            // The old output is deleted first, so a missing file after the run means the decoder
            // wrote nothing; TrialDecodesNoFileOfAnotherDay relies on this.
            string outFile = Path.Combine(UserPath, "RAP_Temp_Test.CSV");
            File.Delete(outFile);
            File.WriteAllLines(Path.Combine(UserPath, "cmdrap.txt"), new[] { rapFile, UserPath + "\\RAP_Temp_Test.CSV", slice.ToString() });
            Process.Start(Path.Combine(UserPath, "R5000U.exe")).WaitForExit();
            return outFile;
        }

        [Fact]
        public void DecodesTheAskedSliceOfAFirstOfJanuaryFile()
        {
            string csv = RunDecoder(Path.Combine(AppDir, "J2003101.RAP"), 5);

            Assert.False(File.Exists(Path.Combine(UserPath, "cmdrap.txt")));
            string[] lines = File.ReadAllLines(csv);
            Assert.Equal("2003/01/01 06:00:00,0", lines[0]);
            Assert.Equal(new[] { "35.200000", "-0.008333", "4", "139.000000", "0.012500", "5" },
                Array.ConvertAll(new[] { 1, 2, 3, 4, 5, 6 }, i => lines[i].Split(',')[1]));
            Assert.Equal(",139.000000,139.012500,139.025000,139.037500,139.050000", lines[7]);
            Assert.Equal("35.200000,3,6,0,3,6", lines[8]);
            Assert.Equal("35.175001,3,6,0,3,-1", lines[11]);
            Assert.Equal(12, lines.Length);
        }

        [Fact]
        public void TrialDecodesNoFileOfAnotherDay()
        {
            // The day field of this copied name is "02", so Demo_CheckDate rejects it and no
            // output is written when no licence key is present.
            string other = Path.Combine(Path.GetTempPath(), "J2003102.RAP");
            File.Copy(Path.Combine(AppDir, "J2003101.RAP"), other, true);

            string csv = RunDecoder(other, 0);

            // The command file is still gone, because the program deletes it before the date
            // check.
            Assert.False(File.Exists(csv));
            Assert.False(File.Exists(Path.Combine(UserPath, "cmdrap.txt")));
        }

        [Fact]
        public void MissingCommandFileEndsWithAFailureCode()
        {
            // The first run uses up cmdrap.txt, so the second start finds no command file and must
            // exit with 1.
            RunDecoder(Path.Combine(AppDir, "J2003101.RAP"), 5);
            var p = Process.Start(Path.Combine(UserPath, "R5000U.exe"));
            p.WaitForExit();
            Assert.Equal(1, p.ExitCode);
        }

        [Fact]
        public void TimeIndexCountIsTheNumberOfSlices()
        {
            Assert.Equal(24, frm_main.Get_TimeIndex_Count(Path.Combine(AppDir, "J2003101.RAP")));
            Assert.True(frm_main.Get_TimeIndex_Count(Path.Combine(AppDir, "none.RAP")) < 0);
        }
    }
}
