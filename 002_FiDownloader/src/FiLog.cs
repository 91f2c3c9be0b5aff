/*
 * Writes log lines to a text file, the console and the debug output, and can also show a message
 * box. Each instance holds one file path. Every write reopens that file in append mode and closes
 * it again, so no handle stays open between calls. The static helpers build a throwaway instance
 * for a fixed file in the temp directory.
 */
namespace FiDownloader
{
    internal class FiLog
    {
        public FiLog(string sPathLogFile)
        {
            sPathLogFIle = sPathLogFile;
        }

        ~FiLog()
        {
        }

        /// <summary>
        /// Places the named file directly in the user's temp directory.
        /// </summary>
        public FiLog(bool repTemp, string sNameFile)
        {
            sPathLogFIle = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sNameFile);
        }
        
        private string sPathLogFIle;

        public void Message(string message, int level = 0)
        {
            System.Random rndmess = new System.Random();
            // The tag runs from 1 to 999 because the upper bound is exclusive. It helps tell
            // entries apart but is not unique.
            string sTag = rndmess.Next(1, 1000).ToString();

            string sDate = System.DateTime.Now.ToString();

            string sprefix = string.Format("[{0}]{1}:Message={2}", sTag, sDate, message);

            System.Console.WriteLine(sprefix);
            System.Diagnostics.Debug.WriteLine(sprefix);

            writeLogFil(sprefix);

            // Any level above zero also shows the raw message in a blocking dialog.
            if (level > 0)
                System.Windows.Forms.MessageBox.Show(message);
        }

        public void Message(System.Exception ex, int level = 0)
        {
            System.Random rndmess = new System.Random();
            string sTag = rndmess.Next(1, 1000).ToString();

            string sDate = System.DateTime.Now.ToString();

            // The file gets the tagged, dated line, while the console and debug output get only
            // the bare exception text.
            string sprefix = string.Format("[{0}]{1}:Message={2}", sTag, sDate, ex.ToString());

            System.Console.WriteLine(ex.ToString());
            System.Diagnostics.Debug.WriteLine(ex.ToString());

            writeLogFil(sprefix);

            if (level > 0)
                System.Windows.Forms.MessageBox.Show(ex.Message);
        }

        public void Vider()
        {
            // Opening with append set to false truncates the file to zero length, and closing it
            // leaves the file empty.
            System.IO.StreamWriter oStreamWriter1 = new System.IO.StreamWriter(sPathLogFIle, false, System.Text.Encoding.UTF8);

            oStreamWriter1.Close();
        }

        private void writeLogFil(string sMessage)
        {
            System.IO.StreamWriter oStreamWriter2 = new System.IO.StreamWriter(sPathLogFIle, true, System.Text.Encoding.UTF8);

            try
            {
                oStreamWriter2.WriteLine("-------------------------------------------------------------------------");
                oStreamWriter2.WriteLine(sMessage);
            }
            catch (System.Exception exput)
            {
                System.Windows.Forms.MessageBox.Show(exput.ToString());
            }
            finally
            {
                oStreamWriter2.Close();
            }
        }

        public static void StaticMessage(string message, int level = 0)
        {
            FiLog routLog = new FiLog(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Fisalog.log"));
            routLog.Message(message, level);

        }

        public static void StaticMessage(System.Exception ex, int level = 0)
        {
            FiLog routLog = new FiLog(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Fisalog.log"));
            routLog.Message(ex, level);
        }
    }
}
