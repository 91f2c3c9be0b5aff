/*
 * Static helpers for a Revit add-in. They check the environment (a licence variable, required DLLs
 * next to the host, an ini flag, internet reachability, running processes) and launch external
 * programs or files. They also read localized labels from a serialized language file, format
 * numbers and convert Revit's internal feet to millimetres and cubic metres, and compare doubles
 * with tolerances. Further helpers export object lists to CSV through reflection, convert between
 * absolute and relative paths, and query Revit geometry. The methods share no mutable state, only
 * compile-time constants, so they can be called in any order.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Media;
using Autodesk.Revit.DB;
using GarsaTia.Language;
using GarsaTia.Utils;
using FiDownloader;
using Color = System.Windows.Media.Color;
using Transaction = Autodesk.Revit.DB.Transaction;

namespace GarsaTia
{
    /// <summary>
    /// Every member is static and the only fields are constants, so the class is used without
    /// creating an instance.
    /// </summary>
    public class Functions
    {
        #region Mise a l'echelle
        /// <summary>
        /// 12 inches of 25.4 mm gives 304.8 mm per foot, the factor between Revit internal lengths
        /// and millimetres.
        /// </summary>
        private const double _convertFootToMm = 12 * 25.4;
        /// <summary>
        /// 12 × 0.0254 gives 0.3048 metres per foot.
        /// </summary>
        private const double _convertFootToMeter = 12 * 0.0254;
        /// <summary>
        /// Cubing 0.3048 gives about 0.0283168 cubic metres per cubic foot.
        /// </summary>
        private const double _convertCubicFootToCubicMeter = _convertFootToMeter * _convertFootToMeter * _convertFootToMeter;
        public static bool hasLicenceLevel2(bool ShowMsgDialog = true)
        {
            // Returns true only when the variable exists and equals the fixed literal exactly. Any
            // other value, or an unset variable, falls through to the optional dialog.
            var licf = Environment.GetEnvironmentVariable("LICF");
            if (!string.IsNullOrEmpty(licf) && licf.Equals("2017"))
                return true;
            if (ShowMsgDialog)
                FiTaskDialog.Show("Erreur de licence, Err 246b.");
            return false;
        }
        public static bool HasMaterialDesignInstalled(bool ShowMsgDialog = true)
        {
            // Both DLLs must sit in the base directory of the current application domain. One
            // missing file is enough to fail.
            var sPathFolderAssembly = AppDomain.CurrentDomain.BaseDirectory;
            string sPathColors = Path.Combine(sPathFolderAssembly, "MaterialDesignColors.dll");
            string sPathThemes = Path.Combine(sPathFolderAssembly, "MaterialDesignThemes.Wpf.dll");
            if (!File.Exists(sPathColors) || !File.Exists(sPathThemes)) {
                if (ShowMsgDialog)
                    FiTaskDialog.Show($"Impossible d’exécuter l’outil, fichiers manquants dans [{sPathFolderAssembly}]");
                return false;
            }
            return true;
        }
        public static bool IsLabsEnabaled(string sPathIniFile)
        {
            // A missing ini file, a missing key or any value other than exactly "1" all give
            // false.
            if (File.Exists(sPathIniFile))
            {
                FiIniFile uneIniOft = new FiIniFile(sPathIniFile);
                string sLabs = uneIniOft.IniReadValue("CONFIG", "LABS");
                if ((!string.IsNullOrEmpty(sLabs)) && sLabs == "1")
                    return true;
            }
            return false;
        }
        /// <summary>
        /// Calculate hash from file to check its integrity
        /// </summary>
        /// <param name="sFile">File to check</param>
        /// <returns>Retourne le hash du fichier</returns>
        public static byte[] CumputeHashFile(string sFile)
        {
            // Callers receive this one-byte array when the file is missing or hashing throws, so
            // they can't tell those cases apart from the return value alone.
            byte[] bytes = new byte[1];
            FileStream inFile = null;
            try
            {
                if (!File.Exists(sFile))
                    return bytes;
                // Create() with no name returns the platform's default hash algorithm, so the hash
                // length follows that default.
                HashAlgorithm hashAlgorithm = HashAlgorithm.Create();
                inFile = new FileStream(sFile, FileMode.Open, FileAccess.Read);
                bytes = hashAlgorithm.ComputeHash(inFile);
                inFile.Close();
                return bytes;
            }
            catch (Exception ex)
            {
                FiLog.StaticMessage(ex);
            }
            finally
            {
                // Runs also when ComputeHash throws. Closing a stream that the try already closed
                // has no further effect.
                inFile?.Close();
            }
            return bytes;
        }
        public static bool IsInternetAvailable()
        {
            try
            {
                // Sends a single echo with a 32-byte payload and waits at most 1000 ms.
                // Name-resolution or network errors are caught and reported as false.
                Ping ping = new Ping();
                var adresse = "google.com";
                var data = new byte[32];
                var timeout = 1000;
                var options = new PingOptions();

                var reply = ping.Send(adresse, timeout, data, options);
                return reply.Status == IPStatus.Success;
            }
            catch (Exception)
            {
                return false;
            }
        }
        public static bool IsInternetAvailable2()
        {
            try
            {
                // Success only means the response stream could be opened. Any exception, including
                // an HTTP error status, gives false.
                using (var client = new WebClient())
                using (client.OpenRead("http://clients3.google.com/generate_204"))
                {
                    return true;
                }
            }
            catch
            {
                return false;
            }
        }
        public static double GetSpeedInternet()
        {
            double d = 0;
            try
            {
                // Ten timed downloads of the same file are averaged to smooth out single slow or
                // fast transfers.
                double[] speedArray = new double[10];
                double size = 261;
                for (int i = 0; i < 10; i++)
                {
                    //Size of the file is 261 KB.
                    //Time how long it takes to download the file.
                    var webClient = new WebClient();
                    var start = DateTime.Now;
                    string sTempFile = Path.GetTempFileName();
                    webClient.DownloadFile("http://ajax.googleapis.com/ajax/libs/jquery/1.8.3/jquery.js",
                        sTempFile);
                    var stop = DateTime.Now;
                    webClient.Dispose();
                    File.Delete(sTempFile);
                    // Speed in KB/s is the fixed 261 KB divided by elapsed seconds, rounded. A
                    // download taking 0.5 s stores 522.
                    speedArray[i] = Math.Round(size / (stop - start).TotalSeconds);
                }

                // d stays 0 unless all ten downloads finish, so any failure during the loop
                // returns 0.
                d = speedArray.Average();
                return d;
            }
            catch (Exception e)
            {
                Debug.WriteLine(e);
                return d;
            }
        }
        public static bool iFProcessExist(string sNomProc)
        {
            Process[] allProcesses = Process.GetProcesses();
            foreach (Process oneproc in allProcesses)
            {
                // Process names are compared exactly and case-sensitively, and ProcessName carries
                // no ".exe" extension, so callers pass the bare name.
                if (oneproc.ProcessName.Equals(sNomProc))
                    return true;
            }
            return false;
        }
        public static void CreateFolderIfNotExist(string pathFolder)
        {
            if (!Directory.Exists(pathFolder))
            {
                try
                {
                    // Any failure here, such as a denied path, reaches the caller unchanged
                    // because the catch only rethrows.
                    Directory.CreateDirectory(pathFolder);
                }
                catch (Exception)
                {
                    throw;
                }
            }
        }
        public static bool CanWriteInFolder(string PathFolder)
        {
            if (!Directory.Exists(PathFolder))
                return false;
            // Writability is tested by creating an empty file with a random name and deleting it.
            // A failure at either step gives false.
            var filename = Path.Combine(PathFolder, Path.GetRandomFileName());
            try
            {
                new StreamWriter(filename).Close();
                File.Delete(filename);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
        public static string GetLanguageString(string _ID)
        {
            // The language file is read and deserialized again on every call. A missing file
            // returns the fixed error text instead of a label.
            if (!File.Exists(Values.sPathLanguageFIle))
            {
                FiLog.StaticMessage("ERREUR 246ddf4");
                return "ERREUR 246ddf4";
            }
            try
            {
                FiLanguage myLg = null;
                myLg = FiSerializerLg.DeSerializeObject(Values.sPathLanguageFIle);

                if (myLg == null)
                {
                    myLg = new FiLanguage();
                }

                foreach (DralaliaLanguage oneLg in myLg.listLanguage)
                {
                    // IDs match case-insensitively by comparing upper-case forms, and the first
                    // matching entry wins.
                    if (oneLg.ID.ToUpper().Equals(_ID.ToUpper()))
                    {
                        // Any English UI culture, "en" or "en-US", picks English. An empty English
                        // label falls back to French.
                        if (Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName.ToUpper().Equals("EN"))
                        {
                            if (!string.IsNullOrEmpty(oneLg.NomEn))
                                return oneLg.NomEn;
                            else
                                return oneLg.NomFr;
                        }
                        else
                        {
                            return oneLg.NomFr;
                        }
                    }
                }
                // An ID that no entry matches yields "INCONNU " followed by the ID, so the missing
                // key is visible in the UI.
                return "INCONNU " + _ID;
            }
            catch (Exception e)
            {
                // Any exception during reading or lookup is shown in a dialog and returns the bare
                // "INCONNU".
                FiTaskDialog.Show("Exception" + e);
                return "INCONNU";
            }
        }
        public static Color GetColorFromString(string sColorCode)
        {
            // Accepts any text the WPF ColorConverter understands, such as "#FF0000" or "Red".
            // Text it can't parse makes the converter throw.
            return (Color)ColorConverter.ConvertFromString(sColorCode);
        }
        public static void GoToSiteWeb(string sLienVideo)
        {
            try
            {
                // The link is handed as an argument to a fixed browser executable, which opens
                // maximized. Launch errors only show their message in a dialog.
                Process proc = new Process
                {
                    StartInfo =
                    {
                        FileName = "iexplore.exe",
                        Arguments = sLienVideo,
                        WindowStyle = ProcessWindowStyle.Maximized
                    }
                };
                proc.Start();
                // Close frees this component's handle on the process and does not end the started
                // program.
                proc.Close();
            }
            catch (Exception e)
            {
                FiTaskDialog.Show(e.Message);
            }
        }
        public static void LancerDralaliaLive(string sPath = "")
        {
            var PathDralaliaLive = sPath;
            // Without a path, a fixed executable name is used, which File.Exists resolves against
            // the current working directory.
            if (string.IsNullOrEmpty(sPath))
            {
                PathDralaliaLive = "fisalive.exe";
            }
            // Nothing happens when the file is missing. Exceptions from Process.Start are not
            // caught here.
            if (File.Exists(PathDralaliaLive))
                Process.Start(PathDralaliaLive);
        }
        public static string GetNameFileFromPath(string sPathFile)
        {
            return Path.GetFileNameWithoutExtension(sPathFile);
        }
        public static void StartProgDifferentThread(string sPathProg, string sArgument)
        {
            try
            {
                Process proc = new Process();

                proc.StartInfo.FileName = sPathProg;
                proc.StartInfo.Arguments = sArgument;

                // proc.Start runs on a separate thread, so the caller does not wait for the
                // launch. A failed launch is reported from that thread.
                Thread launchThread = new Thread(delegate ()
                {
                    try
                    {
                        proc.Start();
                    }
                    catch (Exception e)
                    {
                        FiLog.StaticMessage(e, 1);
                    }
                });
                launchThread.Start();
            }
            catch (Exception e)
            {
                // Only the setup before the thread starts can throw into this catch. Launch
                // failures are logged inside the thread.
                FiLog.StaticMessage(e, 1);
            }
        }
        public static void StartProg(string sPathProg, string sArgument)
        {
            try
            {
    
                // Failures are logged rather than shown, so a missing program fails silently for
                // the user.
                Process proc = new Process
                {
                    StartInfo =
                    {
                        FileName = sPathProg,
                        Arguments = sArgument
                    }
                };
                proc.Start();
                proc.Close();
            }
            catch (Exception e)
            {
                FiLog.StaticMessage(e, 1);
            }
        }
        public static void StartProg(string sPathProg)
        {
            try
            {
                
                // Same as the two-argument overload but starts the program with no arguments.
                Process proc = new Process
                {
                    StartInfo =
                    {
                        FileName = sPathProg
                    }
                };
                proc.Start();
                proc.Close();
            }
            catch (Exception e)
            {
                FiLog.StaticMessage(e, 1);
            }
        }
        public static void StartProgAvecWorkingDirectory(string sPathProg, string sChemiTravail)
        {
            // Unlike the other launchers there is no try block, so a failed start throws to the
            // caller.
            Process proc = new Process
            {
                StartInfo =
                {
                    FileName = sPathProg,
                    WorkingDirectory = sChemiTravail
                }
            };
            proc.Start();
            proc.Close();
        }
        public static void OpenPDF(string sPath)
        {
            try
            {
                // Starts the given path directly, maximized. Errors show only their message in a
                // dialog.
                Process proc = new Process
                {
                    StartInfo =
                    {
                        FileName = sPath,
                        WindowStyle = ProcessWindowStyle.Maximized
                    }
                };
                proc.Start();
                proc.Close();
            }
            catch (Exception e)
            {
                FiTaskDialog.Show(e.Message);
            }
        }
        public static string RemoveAccent(string sInputString)
        {
            string sResult = sInputString;
            if (!string.IsNullOrEmpty(sResult))
            {
                // Each accented letter becomes one letter, so "éè" becomes "ee". Only the
                // lowercase forms listed are replaced, and upper-case accented letters pass
                // through.
                sResult = Regex.Replace(sResult, "(à|á|ä|â|ã|å)", "a");
                sResult = Regex.Replace(sResult, "(é|è|ê|ë)", "e");
                sResult = Regex.Replace(sResult, "(ì|í|ï|î)", "i");
                sResult = Regex.Replace(sResult, "(ò|ó|ö|ô)", "o");
                sResult = Regex.Replace(sResult, "(ü|û|ù|ú)", "u");
                sResult = Regex.Replace(sResult, "(ÿ|ý)", "y");
                sResult = Regex.Replace(sResult, "(ç)", "c");
                sResult = Regex.Replace(sResult, "(ñ)", "n");
                // The "+" collapses a whole run into one replacement, so "Φ50" gives "Dia50" and
                // "ΦΦ" also gives a single "Dia".
                sResult = Regex.Replace(sResult, "(Φ|ø)+", "Dia");
                // Superscript digits become plain ones, so "m³" gives "m3" and "m²" gives "m2".
                sResult = Regex.Replace(sResult, "(³)+", "3");
                sResult = Regex.Replace(sResult, "(²)+", "2");
            }
            return sResult;
        }
        #endregion

        #region Maths

        /// <summary>
        /// Eps, MinLineLength and TolPointOnPlane all return the same 1e-9 tolerance.
        /// </summary>
        public static double Eps
        {
            get { return _eps; }
        }

        public static double MinLineLength
        {
            get { return _eps; }
        }

        public static double TolPointOnPlane
        {
            get { return _eps; }
        }

        public static bool IsAlmostEqual(double d1, double d2, double PRECISION = 1e-05)
        {
            // The default tolerance is 1e-5, much looser than _eps. The test is strict, so a
            // difference of exactly PRECISION is not equal.
            if (Math.Abs(d1 - d2) < PRECISION)
                return true;
            return false;
        }

        public static bool IsZero(double a, double tolerance)
        {
            // Strict comparison: with tolerance 0.1, a = 0.1 is not zero but 0.09 is.
            return tolerance > Math.Abs(a);
        }

        /// <summary>
        /// Return true if the difference between the given 
        /// value and zero is less than the 
        /// standard fuzz factor MinLineLength=_eps.
        /// </summary>
        public static bool IsZero(double a)
        {
            return IsZero(a, _eps);
        }

        /// <summary>
        /// Return true if the difference between the given 
        /// values is less than the 
        /// standard fuzz factor _eps.
        /// </summary>
        public static bool IsEqual(double a, double b)
        {
            return IsZero(b - a);
        }

        /// <summary>
        /// Almost the same as System.Math.Sign, but this
        /// one also checks for zero to within _eps.
        /// </summary>
        public static int Compare(double a, double b)
        {
            // Values within 1e-9 of each other give 0. Otherwise the plain order decides, so
            // Compare(1, 2) is -1 and Compare(1, 1 + 1e-10) is 0.
            return IsEqual(a, b)
              ? 0
              : (a < b
                ? -1
                : 1);
        }
        #endregion
        #region Double/String
        /// <summary>
        /// Fuzz factor used for comparisons.
        /// </summary>
        private const double _eps = 1.0e-9;

        /// <summary>
        /// Uniform string representation for real numbers 
        /// with a precision of at most 2 decimals.
        /// </summary>
        public static string RealString(double a)
        {
            // The "0.##" format rounds to at most two decimals and drops trailing zeros: 3.14159
            // gives "3.14", 2.5 gives "2.5", and 2.0 gives "2". The decimal separator follows the
            // current culture.
            return a.ToString("0.##");
        }
        public static string AngleString(double angle)
        {
            // Converts radians to degrees before formatting, so π/2 gives "90 degrees".
            return RealString(angle * 180 / Math.PI) + " degrees";
        }
        /// <summary>
        /// Convert imperial length to millimetres 
        /// and append unit symbol.
        /// </summary>
        public static string MmString(double length)
        {
            // One foot gives "304.8 mm".
            return RealString(FootToMm(length)) + " mm";
        }

        /// <summary>
        /// Return a description string for the number of items 
        /// n, depending on whether is is one or another.
        /// </summary>
        /// <param name="n">Number of items</param>
        /// <returns>Empty for one item, 's' for many</returns>
        public static string PluralSuffix(int n)
        {
            // Only exactly 1 is singular, so 0 and negative counts get "s".
            return 1 == n ? "" : "s";
        }

        /// <summary>
        /// Return a description string ending in -y or -ies 
        /// for the number of items n.
        /// </summary>
        /// <param name="n">Number of items</param>
        /// <returns>'y' for one item, 'ies' for many</returns>
        public static string PluralSuffixY(int n)
        {
            return 1 == n ? "y" : "ies";
        }

        /// <summary>
        /// Return a dot or a colon as a function of n, 
        /// depending on whether n is zero or a positive length, 
        /// to be used after a label string.
        /// </summary>
        public static string DotOrColon(int n)
        {
            // Zero or negative counts give a dot, and positive counts give a colon.
            return 0 >= n ? "." : ":";
        }
        #endregion
        #region Conversion unité

        /// <summary>
        /// Convert a given length in internal units to millimetres.
        /// </summary>
        public static double FootToMm(double length)
        {
            return length * _convertFootToMm;
        }
        /// <summary>
        /// Convert millimetres to internal length units.
        /// </summary>
        public static double MmToFoot(double length)
        {
            // 1000 mm gives about 3.28 feet.
            return length / _convertFootToMm;
        }
        public static double CubicFootToCubicMeter (double volume)
        {
            // 100 cubic feet gives about 2.83 cubic metres.
            return volume * _convertCubicFootToCubicMeter;
        }

        #endregion

     

        public static string ListObjectToCSV<T>(List<T> infoList, ref string title,string CharSeparation)
        {
            StringBuilder csv = new StringBuilder();

            // Columns are the public properties of T, in the order reflection returns them. Both
            // header and rows use this same array so values line up with names.
            System.Reflection.PropertyInfo[] propInfoOfT = typeof(T).GetProperties();

            foreach (var item in propInfoOfT)
            {
                // Names are appended to whatever the caller already put in title, and the caller
                // receives the full header back through the ref parameter.
                title = title + item.Name + CharSeparation;
            }

            // Removes exactly one character, the trailing separator when the separator is one
            // character long.
            title = title.Remove(title.Length - 1);//Remove last comma
            csv.Append(title + "\n");
            
            foreach (var row in infoList)
            {
                foreach (var p in propInfoOfT)
                {
                    // The property is read by name on the runtime type of each row.
                    var value = row.GetType().InvokeMember(p.Name, System.Reflection.BindingFlags.GetProperty, null, row, null);

                    //If the property value is a list of items
                    if (value is System.Collections.IList)
                    {
                        string val = string.Empty;
                        // List items are joined with the same separator, so a list property
                        // spreads over several columns. [1, 2] with ";" gives "1;2;".
                        foreach (var item in (value as System.Collections.IList))
                        {
                            val = val + item.ToString() + CharSeparation;
                        }
                        if (val.Length > 0)
                            val = val.Remove(val.Length - 1); //Remove last comma
                        csv.Append(val + CharSeparation);
                    }
                    else
                    {
                        csv.Append((value == null ? string.Empty : value.ToString()) + CharSeparation);
                    }
                }
                // Each row drops its last separator and ends with Environment.NewLine, while the
                // header ends with "\n". An empty list yields the header line only.
                csv.Remove(csv.Length - 1, 1).Append(Environment.NewLine);// Replace last comma with newline
            }

            return csv.ToString();
        }

        public static bool StringToFile(string sContenu, string sPathFile, bool Append)
        {

            // The writer is opened outside the try, so a path that can't be opened throws to the
            // caller. Append true adds to an existing file, and false overwrites it.
            StreamWriter uneStreamWriter = new StreamWriter(sPathFile, Append, System.Text.Encoding.UTF8);
            try
            {
                uneStreamWriter.Write(sContenu);
                uneStreamWriter.Close();
                return true;
            }
            catch (Exception e)
            {
                // Only write errors reach this handler. They are shown in a message box and
                // reported as false.
                System.Windows.Forms.MessageBox.Show(e.ToString());
                return false;
            }
        }

        public static string GetAbsolutePath(string relativePath, string basePath)
        {
            // A null relative path returns null without touching basePath.
            if (relativePath == null)
            {
                return null;
            }

            if (basePath == null)
            {
                basePath = Path.GetFullPath("."); // quick way of getting current working directory
            }
            else
            {
                // The recursive call with a null base turns a relative basePath into an absolute
                // one against the current working directory.
                basePath = GetAbsolutePath(basePath, null); // to be REALLY sure ;)
            }

            string combinedPath;
            // Paths with a real root such as "C:\x" or "\\server\share" are kept as given. A root
            // of just "\" is handled by the next branch.
            if (Path.IsPathRooted(relativePath) && !("\\".Equals(Path.GetPathRoot(relativePath))))
            {
                combinedPath = relativePath;
            }
            else if (relativePath.StartsWith(Path.DirectorySeparatorChar.ToString()))
            {
                // A path starting with a separator is placed on the base's drive root: base
                // "D:\work" and "\docs\a.txt" give "D:\docs\a.txt".
                combinedPath = Path.Combine(Path.GetPathRoot(basePath), relativePath.TrimStart(Path.DirectorySeparatorChar));
            }
            else
            {
                // Plain relative paths join the base. Base "C:\p" and "..\q" combine to
                // "C:\p\..\q", which the final GetFullPath turns into "C:\q".
                combinedPath = Path.Combine(basePath, relativePath);
            }

            // resolves any internal "..\" to get the true full path.
            return Path.GetFullPath(combinedPath);
        }

        public static string GetRelativePath(string filespec, string folder)
        {
            if (string.IsNullOrEmpty(filespec))
                return string.Empty;
            // Both arguments must be absolute paths, since the Uri constructor throws on relative
            // text.
            Uri pathUri = new Uri(filespec);
            // Folders must end in a slash
            if (!folder.EndsWith(Path.DirectorySeparatorChar.ToString()))
            {
                // Without the trailing separator, MakeRelativeUri would treat the last folder name
                // as a file and drop it from the base.
                folder += Path.DirectorySeparatorChar;
            }
            Uri folderUri = new Uri(folder);
            // The Uri result uses "/" and escapes characters such as spaces as "%20". Both are
            // turned back, so "C:\a\b c.txt" against "C:\a" gives "b c.txt".
            return Uri.UnescapeDataString(folderUri.MakeRelativeUri(pathUri).ToString().Replace('/', Path.DirectorySeparatorChar));
        }

        public static bool InclureContenurExcluDralalia()
        {
            // Only the presence of a file named "dralalia" next to this assembly matters. Its
            // content is never read.
            if (File.Exists(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "dralalia")))
                return true;
            return false;
        }

        public static string GetRelativePath2(string workingDirectory, string fullPath)
        {
            string relativePath = string.Empty;
            // The prefix test is plain text and case-sensitive, and a separator must follow the
            // folder, so "C:\a" is no prefix of "C:\ab\c.txt". The +1 skips that separator, so
            // "C:\a" and "C:\a\b\c.txt" give "b\c.txt". The folder itself gives an empty path.
            if (fullPath == workingDirectory)
                return string.Empty;
            if (fullPath.StartsWith(workingDirectory + @"\") || fullPath.StartsWith(workingDirectory + "/"))
                return fullPath.Substring(workingDirectory.Length + 1);

            // Splitting on ':' as well as separators makes the drive letter the first segment.
            // Different drives return fullPath unchanged.
            string[] wdSplitted = workingDirectory.Split(new[] { ':', '\\', '/' });
            string[] fnSplitted = fullPath.Split(new[] { ':', '\\', '/' });
            if (wdSplitted.Length == 0 || fnSplitted.Length == 0 || wdSplitted[0] != fnSplitted[0])
                return fullPath;

            int i;
            // i stops at the first differing segment. Working folder "C:\a\b" and "C:\a\c\d.txt"
            // split into [C, "", a, b] and [C, "", a, c, d.txt], giving i = 3.
            for (i = 1; i < wdSplitted.Length; i++)
                if (wdSplitted[i] != fnSplitted[i])
                    break;
            // One "..\" is added for each remaining working-folder segment, here 4 − 3 = 1.
            for (int j = 0; j < wdSplitted.Length - i; j++)
                relativePath += @"..\";
            // The rest of the target follows, here "c\" then "d.txt", giving "..\c\d.txt". Output
            // always uses backslashes.
            for (int j = i; j < fnSplitted.Length - 1; j++)
                relativePath += fnSplitted[j] + @"\";
            relativePath += fnSplitted[fnSplitted.Length - 1];
            return relativePath;
        }

        public static bool isUrlValide(string sUrl)
        {
            if (Uri.TryCreate(sUrl, UriKind.Absolute, out var uriResult))
                return uriResult.Scheme == Uri.UriSchemeHttp || uriResult.Scheme == Uri.UriSchemeHttps;
            return false;
        }
        public static bool isUrlValide2(string sUrl)
        {
            if (Uri.IsWellFormedUriString(sUrl, UriKind.Absolute))
                return true;
            else
                return false;
        }

      

      
        /// <summary>
        /// Return the unit vector perpendicular to the given one, rotated clockwise about Z
        /// </summary>
        /// <param name="point"></param>
        public static XYZ GetNormalPoint(XYZ point)
        {
            // The point is used as a vector from the origin. Crossing with Z gives (y, −x, 0)
            // before normalizing, so (3, 4, 0) gives (0.8, −0.6, 0). Any Z component is dropped.
            return point.CrossProduct(XYZ.BasisZ).Normalize();
        }
        public static XYZ GetNormalLigne(Curve line)
        {
            // Only the two end points are used, so for an arc the result is perpendicular to its
            // chord.
            XYZ a = line.GetEndPoint(0);
            XYZ b = line.GetEndPoint(1) - a;
            // Same rotation as GetNormalPoint applied to the end-minus-start direction. A line
            // from (0,0,0) to (0,2,0) gives (1,0,0).
            return b.CrossProduct(XYZ.BasisZ).Normalize();
        }

        private static Connector GetConnectorClosestTo(ConnectorSet connectors, XYZ p)
        {
            Connector c = null;
            double d = double.MaxValue;

            // Linear scan over every connector. The strict < keeps the first connector on ties,
            // and an empty set returns null.
            foreach (Connector c2 in connectors)
            {
                double d2 = c2.Origin.DistanceTo(p);
                if (d2 < d)
                {
                    c = c2;
                    d = d2;
                }
            }
            return c;
        }

        internal static Reference GetFamilyInstancePointReference(FamilyInstance fi)
        {
            // ComputeReferences is needed for the points to carry usable references, and
            // IncludeNonVisibleObjects brings in points that aren't displayed.
            Options opt = new Options
            {
                ComputeReferences = true,
                IncludeNonVisibleObjects = true
            };
            // Only Point objects at the top level of the geometry are taken. FirstOrDefault gives
            // null when there are none.
            return fi.get_Geometry(opt).OfType<Autodesk.Revit.DB.Point>().Select(x => x.Reference).FirstOrDefault();
        }
        internal static List<Reference> GetFamilyInstancePointReferences(FamilyInstance fi)
        {
            Options opt = new Options
            {
                ComputeReferences = true,
                IncludeNonVisibleObjects = true
            };
            // Same query as above but keeps every point reference. No points gives an empty list.
            return fi.get_Geometry(opt).OfType<Autodesk.Revit.DB.Point>().Select(x => x.Reference).ToList();
        }
    }
}
