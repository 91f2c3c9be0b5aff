/*
 * Reads the startup arguments into shared static state before any window runs. The first argument
 * becomes the main URI, the cookie text is loaded from a fixed temp file, and any later arguments
 * switch optional modes. Missing or unreadable input ends the process with a distinct exit code.
 */
using System.Linq;

namespace FiDownloader
{
    public partial class App : System.Windows.Application
    {
        private void Application_Startup(object sender, System.Windows.StartupEventArgs stupargument)
        {
            PublicValues.myFiLoger = new FiLog(PublicValues.sPathFiLog);

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | System.Net.SecurityProtocolType.Tls11| System.Net.SecurityProtocolType.Tls12;

            // ExitAppli ends the process, so the Args[0] read below is only reached when at least
            // one argument exists.
            if (stupargument.Args == null || stupargument.Args.Count() == 0)
            {
                PublicValues.ExitAppli(FiExitCode.ERREUR_NBR_ARGUMENT);
            }

            try
            {
                PublicValues.Uri_Principal = new System.Uri(stupargument.Args[0].ToString());
                PublicValues.myFiLoger.Message(PublicValues.Uri_Principal.ToString());

                System.IO.StreamReader oStreamReader1 = new System.IO.StreamReader(PublicValues.sPathCookieFile);
                PublicValues.Uri_Cookie = oStreamReader1.ReadToEnd();
                oStreamReader1.Close();

                PublicValues.myFiLoger.Message("Cookie length: " + PublicValues.Uri_Cookie.Length);
            }
            catch (System.Exception Ex)
            {
                PublicValues.myFiLoger.Message(Ex, 1);
                PublicValues.ExitAppli(FiExitCode.ERREUR_ARGUMENT);
            }

            // Both flags are reset first, so each is true only when a matching argument is given.
            PublicValues.bOnly_Download = false;
            PublicValues.bTest_Txt_File = false;

            for (int i = 1; i < stupargument.Args.Count(); i++)
            {
                // The check ignores case and matches substrings, so "download_only" and
                // "x-DOWNLOAD_ONLY" both set the flag.
                if (stupargument.Args[i].ToString().ToUpper().Contains("DOWNLOAD_ONLY"))
                {
                    PublicValues.bOnly_Download = true;
                }

                if (stupargument.Args[i].ToString().ToUpper().Contains("TEST_TXT_FILE"))
                {
                    PublicValues.bTest_Txt_File = true;
                }
            }
        }

        private void Application_Exit(object sender, System.Windows.ExitEventArgs e)
        {
        }
    }
}
