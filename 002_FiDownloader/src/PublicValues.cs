/*
 * Holds the process-wide state that startup fills in and other code reads: the main URI, the
 * cookie text, the mode flags, the shared logger and fixed temp-file paths. It also appends paths
 * to a list file and ends the process with a numeric exit code.
 */
namespace FiDownloader
{
    internal class PublicValues
    {
        public static System.Uri Uri_Principal { get; internal set; }
        public static string Uri_Cookie { get; internal set; }
        public static bool bOnly_Download;
        internal static string sPathFiLog = System.IO.Path.Combine(System.IO.Path.GetTempPath(), 
            System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location));
        internal static FiLog myFiLoger;
        internal static string sPathResultFile = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "firesultbimotheque");
        internal static string sPathCookieFile = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "FiCookie");
        public static bool bTest_Txt_File;

        internal static void WritePathToDelete(string inPathToDelete)
        {
            string sPathToDelete;

            sPathToDelete = System.IO.Path.Combine(System.Environment.GetEnvironmentVariable("LOCALAPPDATA"), @"temp\DralaliaPathToDelete.txt");

            System.IO.StreamWriter oStreamWriter1 = new System.IO.StreamWriter(sPathToDelete, true);
            oStreamWriter1.WriteLine(inPathToDelete);
            oStreamWriter1.Close();
        }

        internal static void ExitAppli(FiExitCode error)
        {
            // Environment.Exit then ends the process with the same code, so code after a call to
            // ExitAppli never runs.
            System.Windows.Application.Current.Shutdown((int)error);

            System.Environment.Exit((int)error);
        }

        ~PublicValues()
        {
        }
    }
}
