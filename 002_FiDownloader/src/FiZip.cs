/*
 * Downloads an archive from a URL into the temp folder, checks it, extracts it and lists the
 * extracted .rfa files in the main window. The constructor derives both temp paths from the URL
 * and registers them with PublicValues. DownloadFile then starts an asynchronous WebClient
 * transfer whose progress handler feeds the progress bar and report box. When the transfer ends,
 * the completion handler validates the file and calls ExtractAll, which unpacks the outer archive,
 * then any zips found inside it, and UpdateTreeview fills the list view. The handled failures log
 * through the shared PublicValues.myFiLoger and call PublicValues.ExitAppli with ERREUR_AUTRE.
 */
using Ionic.Zip;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;

namespace FiDownloader
{
    class FiZip
    {
        private Uri m_Url;
        /// <summary>
        /// Temp path of the downloaded archive: the URL's file name plus ".FiZip", e.g.
        /// "pack.zip.FiZip".
        /// </summary>
        private string m_sPathZipFile;
        /// <summary>
        /// Temp folder the archive is extracted into, named after the URL's file name without its
        /// extension, e.g. "pack".
        /// </summary>
        private string m_sPathExtractFolder;
        private MainWindow m_WindowsDownloder;
        /// <summary>
        /// Last percentage reported by WebClient, copied into the progress bar on each progress
        /// event.
        /// </summary>
        private int m_progresseDownload = 0;
        /// <summary>
        /// One WebClient per instance, kept in a field so CancelDownload can reach the transfer
        /// that DownloadFile started.
        /// </summary>
        WebClient wcClient = new WebClient();

        public FiZip(Uri url, MainWindow windowDownloader)
        {
            m_Url = url;
            m_WindowsDownloder = windowDownloader;

            string fileName = GetFileNameFromURL(m_Url);
            string folderName = GetFileNameFromURLWithoutExtension(m_Url);
            m_sPathZipFile = Path.Combine(
                                             Path.GetTempPath(),
                                             fileName + ".FiZip");

            m_sPathExtractFolder = Path.Combine(
                                              Path.GetTempPath(),
                                              folderName);

            // Both paths are registered as soon as they are known, before anything is written to
            // them.
            PublicValues.WritePathToDelete(m_sPathZipFile);
            PublicValues.WritePathToDelete(m_sPathExtractFolder);

            // The logger is shared through PublicValues; it is created here only when nothing
            // created it earlier, so a logger already set up elsewhere is reused.
            if (PublicValues.myFiLoger == null)
            {
                PublicValues.myFiLoger = new FiLog(PublicValues.sPathFiLog);
                PublicValues.myFiLoger.Message(
                    "******************************** Begin COMMAND FROM FIZIP *************");
            }
          
        }


        /// <summary>
        /// Starts the transfer and returns at once: DownloadFileAsync does not wait, so the "Fin
        /// telechargement 2" report comes before any progress or completion event, and the rest of
        /// the work runs in wc_DownloadFileCompleted.
        /// </summary>
        public void DownloadFile()
        {
            SetRapport("Debut telechargement");
            using (wcClient)
            {
                // Add the Cookie header.
                wcClient.Headers.Add(HttpRequestHeader.Cookie, PublicValues.Uri_Cookie);
                // The handlers are attached before DownloadFileAsync is called, so the transfer
                // never raises an event without a listener.
                wcClient.DownloadProgressChanged += wc_DownloadProgressChanged;
                wcClient.DownloadFileCompleted += wc_DownloadFileCompleted;
                wcClient.DownloadFileAsync(m_Url, m_sPathZipFile);
            }

            SetRapport("Fin telechargement 2");

        }

        /// <summary>
        /// Sends one message to console, debugger output, the shared log and the window's report
        /// box; the console and report box get a leading newline.
        /// </summary>
        private void SetRapport(string s)
        {
            Console.WriteLine("\n" + s);
            System.Diagnostics.Debug.WriteLine(s);
            PublicValues.myFiLoger.Message(s);
            m_WindowsDownloder.txtRapport.AppendText("\n" + s);
        }

        /// <summary>
        /// Cancelling ends the transfer and raises DownloadFileCompleted, where both the error and
        /// the cancelled branch exit with ERREUR_AUTRE.
        /// </summary>
        public void CancelDownload()
        {
            wcClient.CancelAsync();
        }

        /// <summary>
        /// Only a transfer that ended with neither an error nor a cancellation goes on to
        /// validation, extraction and the call back into the window.
        /// </summary>
        private void wc_DownloadFileCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                // Code here to act because of the exception error.
                PublicValues.myFiLoger.Message("Une erreur est survenue ! Détail : " + e.Error.Message, 1);
                PublicValues.myFiLoger.Message(e.Error);
                PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
            }
            else if (e.Cancelled)
            {
                // Code here to act because the operation was cancelled.
                PublicValues.myFiLoger.Message("Opération annulée !", 1);
                PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
            }
            else
            {
                // If the operation was completed without an error or cancellation
                // run your subsequent code here.
                SetRapport("Fin telechargement 1");
                PublicValues.myFiLoger.Message("telechargement terminée ok");
                m_WindowsDownloder.txtInfosPrincipal.Text = "Téléchargement terminé";
                // A successful transfer is still checked on disk: the archive must exist and be
                // non-empty before extraction is attempted.
                if (File.Exists(m_sPathZipFile) == false)
                {
                    SetRapport("Fichier non valide");
                    PublicValues.myFiLoger.Message("Fichier non valide", 1);

                    PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
                }

                FileInfo info = new FileInfo(m_sPathZipFile);
                if (info.Length == 0)
                {
                    SetRapport("Fichier non valide 0ko");
                    PublicValues.myFiLoger.Message("Fichier non valide 0ko", 1);

                    PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
                }
                else
                {
                    ExtractAll();
                }

                // Called once extraction has run; MainWindow.DownloadCompleted acts on it only in
                // download-only mode, where it writes this folder path as the result.
                this.m_WindowsDownloder.DownloadCompleted(m_sPathExtractFolder);
            }

        }

        /// <summary>
        /// Validates the archive, extracts its entries into m_sPathExtractFolder, then unpacks one
        /// level of nested zips, and finally fills the list through UpdateTreeview.
        /// </summary>
        private void ExtractAll()
        {
            try
            {
                // IsZipFile sits inside the try so any exception it raises is logged and turned
                // into an ERREUR_AUTRE exit instead of leaving the completion handler.
                if (ZipFile.IsZipFile(m_sPathZipFile) == false)
                {
                    SetRapport("Fichier non valide Erreur 212 :" + m_sPathZipFile);
                    PublicValues.myFiLoger.Message("Erreur 212 : Le fichier téléchargé  n'est pas valide.", 1);
                    PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
                    return;
                }
            }
            catch (System.Exception e)
            {
                PublicValues.myFiLoger.Message(e, 1);
                PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
                return;
            }


            SetRapport("Extraction en cours............." + m_sPathExtractFolder);

            using (ZipFile zippedFiles = ZipFile.Read(m_sPathZipFile))
            {

                foreach (ZipEntry entry in zippedFiles.Entries)
                {
                    // Joins the entry name onto the extraction folder; for "pack" and "sub/a.rfa"
                    // this gives "...\pack\sub/a.rfa", which GetFullPath inside IsInsideFolder
                    // normalises.
                    var entryPathWithCorrectSeparators = Path.Combine(m_sPathExtractFolder, entry.FileName);
                    // An entry is reported and skipped when its path resolves outside the
                    // extraction folder; "../x.rfa" resolves to the temp folder itself and is not
                    // extracted.
                    if (!IsInsideFolder(m_sPathExtractFolder, entryPathWithCorrectSeparators) ||
                        !IsInsideFolder(m_sPathExtractFolder, Path.Combine(entryPathWithCorrectSeparators, entry.FileName)))
                    {
                        SetRapport("Entrée ignorée : " + entry.FileName);
                        continue;
                    }
                    // For a directory entry such as "sub/", GetDirectoryName returns the "sub"
                    // folder itself, so folder entries are created here too.
                    var destinationFolder = Path.GetDirectoryName(entryPathWithCorrectSeparators);
                    if (!System.IO.Directory.Exists(destinationFolder))
                        System.IO.Directory.CreateDirectory(destinationFolder);

                    // OverwriteSilently replaces files already in the folder, such as those left
                    // by an earlier run for the same URL name, without raising an error.
                    if (String.IsNullOrEmpty(entry.FileName) == false)
                    {
                        // Extract appends the entry's own relative name to the extraction folder,
                        // so the file lands at entryPathWithCorrectSeparators.
                        entry.Extract(m_sPathExtractFolder, ExtractExistingFileAction.OverwriteSilently);
                    }

                }

                // Extraction des zip dans zip
                string[] AllFil = Directory.GetFiles(
                    m_sPathExtractFolder, "*.zip", SearchOption.AllDirectories);

                // The zip list is taken once, before any nested archive is unpacked, so zips that
                // come out of a nested zip are not extracted in turn; each nested zip is unpacked
                // beside itself, e.g. pack\sub\inner.zip into pack\sub.
                foreach (string sFile in AllFil)
                {
                    string sPath2 = Path.GetDirectoryName(sFile);
                    if (!System.IO.Directory.Exists(sPath2))
                        System.IO.Directory.CreateDirectory(sPath2);

                    using (ZipFile zippedFiles2 = ZipFile.Read(sFile))
                    {
                        foreach (ZipEntry entry2 in zippedFiles2.Entries)
                        {
                            // Same containment test as for the outer archive, measured against the
                            // nested zip's own folder.
                            if (!IsInsideFolder(sPath2, Path.Combine(sPath2, entry2.FileName)))
                            {
                                SetRapport("Entrée ignorée : " + entry2.FileName);
                                continue;
                            }
                            entry2.Extract(sPath2, ExtractExistingFileAction.OverwriteSilently);
                        }
                    }

                }
                SetRapport("Extraction términé............." + m_sPathExtractFolder);


                // Errors from UpdateTreeview, such as finding no matching files, are logged and
                // end with ERREUR_AUTRE.
                try
                {
                    UpdateTreeview(m_sPathExtractFolder);
                }
                catch (System.Exception erreur)
                {
                    PublicValues.myFiLoger.Message(erreur, 1);
                    PublicValues.ExitAppli(FiExitCode.ERREUR_AUTRE);
                }

            }
        }

        /// <summary>
        /// Checks that extraction produced at least one file of the expected type and, in the
        /// normal mode, lists those files for the user to pick. It throws when the folder is
        /// missing or nothing matches, and ExtractAll catches that.
        /// </summary>
        private void UpdateTreeview(string sFolderPath)
        {
           
            if (Directory.Exists(m_sPathExtractFolder) == false)
                  throw new System.Exception("Directory.Exists=false");

            DirectoryInfo rootDirectory = new DirectoryInfo(sFolderPath);

            FileInfo[] allFiles = null;


            // Test mode looks for .txt files, otherwise .rfa files; both searches cover every
            // subfolder, so files from nested zips are included.
            if (PublicValues.bTest_Txt_File)
            {
                allFiles = rootDirectory.GetFiles("*.txt", SearchOption.AllDirectories);
            }
            else
            {
                allFiles = rootDirectory.GetFiles("*.rfa", SearchOption.AllDirectories);
            }


            // An empty result counts as an invalid download and is thrown to ExtractAll.
            if (allFiles == null || allFiles.Count() == 0)
                throw new System.Exception("Le fichier n'est pas valide, erreur 678dfg");

            // The file check above still runs in test and download-only modes; only the list
            // filling is skipped.
            if (PublicValues.bTest_Txt_File || PublicValues.bOnly_Download)
            {
                return;
            }

            // The image list and the items are rebuilt together, and BeginUpdate holds redrawing
            // until EndUpdate after the loop.
            m_WindowsDownloder.imageListLargeFamille.Images.Clear();
            m_WindowsDownloder.listView.BeginUpdate();
            m_WindowsDownloder.listView.Items.Clear();

            foreach (var file in allFiles)
            {
                FisaFamily.FamilyItem fi = new FisaFamily.FamilyItem(file);

                // Each file's image is added under its DisplayName before the item itself is
                // added.
                m_WindowsDownloder.imageListLargeFamille.Images.Add(fi.DisplayName, fi.Image);
                m_WindowsDownloder.listView.Items.Add(fi);
            }
            

                m_WindowsDownloder.listView.EndUpdate();

            if (m_WindowsDownloder.listView.Items.Count > 0)
            {

                m_WindowsDownloder.listView.Focus();
                // Selecting the first item lets Insérer work without a click, since
                // InsertSelectedElement needs a selection.
                m_WindowsDownloder.listView.Items[0].Selected = true;

            }

            m_WindowsDownloder.txtInfosPrincipal.Text = "Sélectionner la famille à insérer :";
            // Inserting is enabled only here, after the list has been filled.
            m_WindowsDownloder.btInserer.IsEnabled = true;

        }





        private void ExtractOnlyRFA()
        {
            using (ZipFile zippedFiles = ZipFile.Read(m_sPathZipFile))
            {

                SetRapport("Extraction en cours............." + m_sPathExtractFolder);
                IEnumerable<ZipEntry> selection = zippedFiles.Entries.
                Where(e => Path.GetFileName(e.FileName).ToUpper().EndsWith(".RFA"));

                foreach (ZipEntry e in selection)
                {
                    if (IsInsideFolder(m_sPathExtractFolder, Path.Combine(m_sPathExtractFolder, e.FileName)))
                        e.Extract(m_sPathExtractFolder);
                }

            }



        }

        /// <summary>
        /// Each progress event writes the bare percentage and then a line such as "42% | 4200 bytes
        /// out of 10000 bytes downloaded." to the report, and moves the progress bar.
        /// </summary>
        private void wc_DownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {

            // Displays the transfer progress.
            m_progresseDownload = e.ProgressPercentage;
            SetRapport(m_progresseDownload.ToString());

            SetRapport(e.ProgressPercentage + "% | " + e.BytesReceived + " bytes out of " +
                e.TotalBytesToReceive + " bytes downloaded.");






            m_WindowsDownloder.progressbarDownload.Value = m_progresseDownload;
        }


        /// <summary>
        /// Resolves both paths to absolute form and tests whether the second starts with the first
        /// plus a separator. With base "C:\Temp\pack", "C:\Temp\package\a.rfa" would pass a bare
        /// prefix test but fails against "C:\Temp\pack\". Case is ignored in the comparison.
        /// </summary>
        private static bool IsInsideFolder(string sBaseFolder, string sPath)
        {
            // Trimming and then adding one separator gives the same base whether or not the caller
            // passed a trailing slash.
            string sBase = Path.GetFullPath(sBaseFolder)
                .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            string sFull = Path.GetFullPath(sPath);
            return sFull.StartsWith(sBase, StringComparison.OrdinalIgnoreCase);
        }

        private string GetFileNameFromURL(Uri uri)
        {
            string result = System.IO.Path.GetFileName(uri.LocalPath);
            if (string.IsNullOrEmpty(result))
            {
                Random r = new Random();
                result = "random" + r.Next(1, 9999);
            }

            return result;
        }

        /// <summary>
        /// Like GetFileNameFromURL without the extension; each method draws its own random number,
        /// so when both fall back the archive name and folder name differ.
        /// </summary>
        private string GetFileNameFromURLWithoutExtension(Uri uri)
        {
            string result = System.IO.Path.GetFileNameWithoutExtension(uri.LocalPath);
            if (string.IsNullOrEmpty(result))
            {
                Random r = new Random();
                result = "random" + r.Next(1, 9999);
            }

            return result;
        }


    }
}
