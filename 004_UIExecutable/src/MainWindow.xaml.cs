/*
 * A browser window loads a fixed catalogue page and intercepts each navigation whose address
 * contains "DL-BIMS", cancelling it and handing the link to the external FiDownloader program.
 * Before it launches the program, the navigation handler reads the page's cookies, including
 * HttpOnly ones through the WinINet call declared here. It keeps them in the sCookie field and
 * writes them to a temp file for the downloader. The downloader runs synchronously, and its exit
 * code is shown. Buttons report connectivity and speed through PublicValues, or launch the
 * downloader on a fixed link.
 */
using System.Diagnostics;
using System.Net;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System;
using System.Windows;

namespace UIExecutable
{


    public partial class MainWindow : Window
    {
        //Supporting HTTPOnly cookies
        private const int INTERNET_COOKIE_HTTPONLY = 0x00002000;


        //Retrieves cookies for a given URI.
        [DllImport("wininet.dll", CharSet = CharSet.Auto, SetLastError = true)]
        static extern bool InternetGetCookieEx(string pchURL, string pchCookieName, StringBuilder pchCookieData, ref uint pcchCookieData, int dwFlags, IntPtr lpReserved);


        /// <summary>
        /// Holds the cookie string from the last intercepted link; it is reset to empty whenever
        /// the native read fails or returns nothing.
        /// </summary>
        string sCookie = "";
        WebClient wcClient = new WebClient();
        // FiDownloader is installed with the add-ins in the user's own roaming profile.
        string sPathFiDownloader = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"Autodesk\Revit\Addins\2018\FiDownloader.exe");


        public MainWindow()
        {
            InitializeComponent();
            webBrowserPrincipale.Navigate(@"http://www.bimotheque.com/category/bimotheque-v2-collectif-tertiaire/bimotheque-v2-collectif-tertiaire-pac-emetteurs-et-accessoires/");

        }

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            String msg = String.Empty;
            msg += String.Format("IsINternetAvailable={0}\n", PublicValues.IsInternetAvailable());
            msg += String.Format("Internet Spedd en kb/s={0}", PublicValues.GetSpeedInternet());

            System.Windows.Forms.MessageBox.Show(msg);

        }

        private void Button_Click_1(object sender, RoutedEventArgs e)
        {
            Process process = Process.Start(sPathFiDownloader, "http://notices-produits.fr/permalink/documents_6d17f080-8c46-4976-869e-d57baadf767b/0q9wayin8ujwo4yk1s6kjzd5ih");
            process.WaitForExit();
            System.Windows.Forms.MessageBox.Show(process.ExitCode.ToString());
        }

        /// <summary>
        /// Returns the cookies visible to page script; off the control's thread it calls itself
        /// again through Invoke, so the document is read only on its own thread.
        /// </summary>
        private string GetCookies()
        {
            if (webBrowserPrincipale.InvokeRequired)
            {
                return (string)webBrowserPrincipale.Invoke(new Func<string>(() =>GetCookies()));
            }
            else
            {
                return webBrowserPrincipale.Document.Cookie;
            }
        }

        private void webBrowserPrincipale_Navigating(object sender, System.Windows.Forms.WebBrowserNavigatingEventArgs e)
        {
            txtLoad.Text = "en cours...";
            //Get the URI from the Uri Object
            Uri u = e.Url;
            String s = u.ToString();
            Debug.WriteLine("s=" + s);

            // ToUpper makes the match case-insensitive, so "dl-bims" is caught too.
            if (s.ToUpper().Contains("DL-BIMS"))
            {
                // Cancelling stops the embedded browser from fetching the file itself, leaving the
                // download to FiDownloader.
                e.Cancel = true;


                String cookies = GetCookies();
                Debug.WriteLine(s);
                Debug.WriteLine("cookies length=" + (cookies == null ? 0 : cookies.Length));

                // The buffer starts at 1024 characters, and datasize is passed by reference so the
                // call can report the size it needs.
                uint datasize = 1024;
                StringBuilder cookieData = new StringBuilder((int)datasize);
                // A null name asks for every cookie for this address, and the HttpOnly flag adds
                // those hidden from page script.
                bool bCookie = InternetGetCookieEx(s, null, cookieData, ref datasize, INTERNET_COOKIE_HTTPONLY, IntPtr.Zero);
                // Cookies too long for the buffer fail the call, which then sets datasize to the
                // size they need: the call is made once more with a buffer of that size.
                if (!bCookie && datasize > cookieData.Capacity)
                {
                    cookieData = new StringBuilder((int)datasize);
                    bCookie = InternetGetCookieEx(s, null, cookieData, ref datasize, INTERNET_COOKIE_HTTPONLY, IntPtr.Zero);
                }

                //if try to get cookies succcede store in sCookie varaible else set sCookie empty
                if (bCookie && cookieData.Length > 0)
                {
                    sCookie = cookieData.ToString();
                }
                else
                {
                    sCookie = "";
                }

                System.Windows.Forms.MessageBox.Show(sCookie);
                // FiDownloader reads the cookie from "FiCookie" in the temp folder. Without it
                // FiDownloader is not started.
                try
                {
                    // The file is overwritten for each intercepted link, even with an empty string
                    // when no cookie was read; if writing fails, the error is shown and no
                    // download starts.
                    using (StreamWriter sw = new StreamWriter(Path.Combine(Path.GetTempPath(), "FiCookie")))
                        sw.Write(sCookie);
                }
                catch (Exception ex)
                {
                    System.Windows.Forms.MessageBox.Show(ex.Message);
                    return;
                }

                // WaitForExit blocks this handler, and with it the window, until the downloader
                // ends.
                Process process = Process.Start(sPathFiDownloader, u.AbsoluteUri);
                process.WaitForExit();
                System.Windows.Forms.MessageBox.Show(process.ExitCode.ToString());



            }
        }

        private void webBrowserPrincipale_FileDownload(object sender, EventArgs e)
        {
        }

        private void Button_Click_2(object sender, RoutedEventArgs e)
        {
            this.webBrowserPrincipale.Navigate(@"http://www.whatbrowser.org/");
        }

        private void webBrowserPrincipale_DocumentTitleChanged(object sender, EventArgs e)
        {
            this.Title = this.webBrowserPrincipale.DocumentTitle;
        }

        private void webBrowserPrincipale_ProgressChanged(object sender, System.Windows.Forms.WebBrowserProgressChangedEventArgs e)
        {

        }

        private void webBrowserPrincipale_Navigated(object sender, System.Windows.Forms.WebBrowserNavigatedEventArgs e)
        {
            // Replaces the text that was set when navigation started.
            txtLoad.Text = "terùminé";
        }
    }
}
