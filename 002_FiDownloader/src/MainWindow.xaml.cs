/*
 * Main window of the downloader: once shown it starts a FiZip download and then either returns the
 * extracted folder or lets the user pick one listed file. The chosen path is written to
 * PublicValues.sPathResultFile before ExitAppli is called with NORMAL_OK, and Annuler calls
 * ExitAppli with NORMAL_CLOSE.
 */
using FisaFamily;
using System;
using System.ComponentModel;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using WinForms = System.Windows.Forms;

namespace FiDownloader
{
    /// <summary>
    /// Logique d'interaction pour MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        public MainWindow()
        {
            InitializeComponent();

            // Download-only mode shows a short window with only a progress title, as
            // UpdateTreeview fills no list in that mode.
            if (PublicValues.bOnly_Download)
            {
                lblTitle.Text = "Téléchargement en cours...";
                Height = 135;
            }
        }



        /// <summary>
        /// ContentRendered fires after the window is first drawn, so the download starts only once
        /// the controls FiZip writes to are on screen.
        /// </summary>
        private void Window_ContentRendered(object sender, EventArgs e)
        {
            txtRapport.Text += "Debut Telechargement 12";

            FiZip cMonZip = new FiZip(new Uri(PublicValues.Uri_Principal.ToString()), this);

            cMonZip.DownloadFile();

        }

        private void btAnnuler_Click(object sender, RoutedEventArgs e)
        {
            PublicValues.ExitAppli(FiExitCode.NORMAL_CLOSE);
        }

        /// <summary>
        /// Needs a selection but reads FocusedItem; that family's full file path overwrites the
        /// result file, then the app exits with NORMAL_OK.
        /// </summary>
        private void InsertSelectedElement()
        {
            if (listView.SelectedItems.Count > 0)
            {
                FamilyItem selectedFamily = listView.FocusedItem as FamilyItem;
                if (selectedFamily != null)
                {
                    StreamWriter Writer = new StreamWriter(PublicValues.sPathResultFile);
                    Writer.Write(selectedFamily.fileInfo.FullName);
                    Writer.Close();

                    PublicValues.ExitAppli(FiExitCode.NORMAL_OK);
                }
            }
        }

        private void btInserer_Click(object sender, RoutedEventArgs e)
        {
            InsertSelectedElement();
        }

        private void listView_DoubleClick(object sender, EventArgs e)
        {
            InsertSelectedElement();
        }
        /// <summary>
        /// FiZip calls this after extraction; outside download-only mode it does nothing and the
        /// user picks from the list instead.
        /// </summary>
        public void DownloadCompleted(string TargetPath)
        {
            if (PublicValues.bOnly_Download)
            {
                StreamWriter Writer = new StreamWriter(PublicValues.sPathResultFile);
                Writer.Write(TargetPath);
                Writer.Close();
                PublicValues.ExitAppli(FiExitCode.NORMAL_OK);

            }
        }

        private void Window_Unloaded(object sender, RoutedEventArgs e)
        {
        }

        private void Window_Closing(object sender, CancelEventArgs e)
        {
        }

        private void Window_Closed(object sender, EventArgs e)
        {
        }
    }
}
