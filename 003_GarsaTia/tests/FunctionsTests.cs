/*
 * Exercises the Functions helpers one area at a time: licence and installed-assembly checks, INI
 * and language lookups, hashing, folders and paths, text and unit formatting, tolerance
 * comparisons, CSV export, URL checks and plan normals. Each test gets its own temporary folder,
 * which Dispose deletes with its content. Each test also runs under the invariant culture, so
 * numbers print with a point.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Threading;
using System.Xml.Serialization;
using Autodesk.Revit.DB;
using GarsaTia.Language;
using Xunit;

namespace GarsaTia.Tests
{
    public class FunctionsTests : IDisposable
    {
        /// <summary>
        /// xUnit builds one instance per test, so each test gets a fresh random folder under the
        /// temp directory.
        /// </summary>
        readonly string sFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());

        public FunctionsTests()
        {
            Directory.CreateDirectory(sFolder);
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
        }

        public void Dispose()
        {
            Directory.Delete(sFolder, true);
        }

        [Fact]
        public void Licence_IsRefusedWithoutIt()
        {
            Environment.SetEnvironmentVariable("LICF", null);

            Assert.False(Functions.hasLicenceLevel2(false));
            // Called without the false argument, the refusal shows a task dialog, which the
            // capture reads from standard output.
            Assert.Contains("Erreur de licence, Err 246b.", ConsoleCapture.Of(() => Functions.hasLicenceLevel2()));
        }

        [Fact]
        public void MaterialDesign_IsInstalledOnlyWithBothAssembliesBesideTheProgram()
        {
            string sColors = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MaterialDesignColors.dll");
            string sThemes = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MaterialDesignThemes.Wpf.dll");
            try
            {
                // Empty files are enough: only their presence beside the program is checked, and
                // both are needed.
                File.WriteAllText(sColors, "");
                Assert.False(Functions.HasMaterialDesignInstalled(false));
                File.WriteAllText(sThemes, "");
                Assert.True(Functions.HasMaterialDesignInstalled(false));
            }
            finally
            {
                File.Delete(sColors);
                File.Delete(sThemes);
            }
        }

        [Fact]
        public void Labs_AreEnabledByLabsEqualOneInTheConfigSection()
        {
            string sIni = Path.Combine(sFolder, "dralalia.ini");

            Assert.False(Functions.IsLabsEnabaled(sIni));
            // LABS=1 under another section is ignored. Section and key match ignoring case and
            // surrounding spaces, so " labs = 1" under [config] is what counts.
            File.WriteAllText(sIni, "[AUTRE]\nLABS=1\n[config]\n labs = 0\n");
            Assert.False(Functions.IsLabsEnabaled(sIni));
            File.WriteAllText(sIni, "[AUTRE]\nLABS=0\n[config]\n labs = 1\n");
            Assert.True(Functions.IsLabsEnabaled(sIni));
        }

        [Fact]
        public void LanguageString_FollowsTheUiCulture()
        {
            var language = new FiLanguage();
            language.listLanguage.Add(new DralaliaLanguage { ID = "BT_OK", NomFr = "Valider", NomEn = "Apply" });
            language.listLanguage.Add(new DralaliaLanguage { ID = "BT_NO", NomFr = "Annuler", NomEn = "" });
            // The language path is static, so this value stays in place after the test.
            Values.sPathLanguageFIle = Path.Combine(sFolder, "FiLanguage.xml");
            CultureInfo previous = Thread.CurrentThread.CurrentUICulture;
            try
            {
                // Before the file exists, the lookup returns this error text instead of throwing.
                Assert.Equal("ERREUR 246ddf4", Functions.GetLanguageString("BT_OK"));
                using (var writer = new StreamWriter(Values.sPathLanguageFIle))
                    new XmlSerializer(typeof(FiLanguage)).Serialize(writer, language);

                Thread.CurrentThread.CurrentUICulture = new CultureInfo("fr-FR");
                // IDs match ignoring case, and an unknown ID gives INCONNU followed by the ID.
                Assert.Equal("Valider", Functions.GetLanguageString("bt_ok"));
                Assert.Equal("INCONNU BT_X", Functions.GetLanguageString("BT_X"));
                Thread.CurrentThread.CurrentUICulture = new CultureInfo("en-US");
                Assert.Equal("Apply", Functions.GetLanguageString("BT_OK"));
                // An empty English label falls back to the French one.
                Assert.Equal("Annuler", Functions.GetLanguageString("BT_NO"));
            }
            finally
            {
                Thread.CurrentThread.CurrentUICulture = previous;
            }
        }

        [Fact]
        public void Hash_OfAFileIsItsSha1AndOfAMissingFileOneByte()
        {
            string sFile = Path.Combine(sFolder, "abc.txt");
            File.WriteAllText(sFile, "abc");

            // BitConverter writes the digest as dash-separated hex pairs; removing the dashes
            // gives one 40-digit string.
            Assert.Equal("A9993E364706816ABA3E25717850C26C9CD0D89D", BitConverter.ToString(Functions.CumputeHashFile(sFile)).Replace("-", ""));
            // A missing file yields a single zero byte rather than an exception.
            Assert.Equal(new byte[1], Functions.CumputeHashFile(Path.Combine(sFolder, "absent.txt")));
        }

        [Fact]
        public void Folders_AreCreatedAndProbedForWriting()
        {
            string sNew = Path.Combine(sFolder, "a", "b");

            Assert.False(Functions.CanWriteInFolder(sNew));
            Functions.CreateFolderIfNotExist(sNew);
            Assert.True(Functions.CanWriteInFolder(sNew));
            Assert.Empty(Directory.GetFiles(sNew));
        }

        [Fact]
        public void Paths_AreMadeAbsoluteAndRelative()
        {
            Assert.Equal("/tmp/a/c.txt", Functions.GetAbsolutePath("../c.txt", "/tmp/a/b"));
            Assert.Equal("/etc/x", Functions.GetAbsolutePath("/etc/x", "/tmp/a"));
            Assert.Null(Functions.GetAbsolutePath(null, "/tmp"));

            // Spaces stay unescaped in the relative result, and an empty path stays empty.
            Assert.Equal("../c/d e.txt", Functions.GetRelativePath("/tmp/a/c/d e.txt", "/tmp/a/b"));
            Assert.Equal("", Functions.GetRelativePath("", "/tmp/a"));

            // GetRelativePath2 takes the folder first and the file second, the reverse of
            // GetRelativePath, and works on backslash paths.
            Assert.Equal(@"..\c\d.txt", Functions.GetRelativePath2(@"C:\a\b", @"C:\a\c\d.txt"));
            Assert.Equal(@"b\c.txt", Functions.GetRelativePath2(@"C:\a", @"C:\a\b\c.txt"));
            // On another drive the file path comes back unchanged. The ab case shows that a shares
            // only a text prefix with ab and is not treated as its parent folder.
            Assert.Equal(@"D:\a\c.txt", Functions.GetRelativePath2(@"C:\a", @"D:\a\c.txt"));
            Assert.Equal(@"..\ab\c.txt", Functions.GetRelativePath2(@"C:\a", @"C:\ab\c.txt"));
            Assert.Equal("", Functions.GetRelativePath2(@"C:\a", @"C:\a"));
        }

        [Fact]
        public void Texts_AreFormattedForTheUser()
        {
            // Lowercase accents lose their marks, Φ becomes Dia and superscripts become digits,
            // while the capital É is left as is.
            Assert.Equal("eea c Dia100 m3 m2 É", Functions.RemoveAccent("éèà ç Φ100 m³ m² É"));
            Assert.Equal("3.14", Functions.RealString(3.14159));
            Assert.Equal("2", Functions.RealString(2.0));
            Assert.Equal("180 degrees", Functions.AngleString(Math.PI));
            Assert.Equal("304.8 mm", Functions.MmString(1));
            Assert.Equal(("", "s", "s"), (Functions.PluralSuffix(1), Functions.PluralSuffix(0), Functions.PluralSuffix(2)));
            // Of the counts tried, only 3 gives a colon; zero and -1 give a dot.
            Assert.Equal((".", ".", ":"), (Functions.DotOrColon(0), Functions.DotOrColon(-1), Functions.DotOrColon(3)));
        }

        [Fact]
        public void Units_ConvertAndCompareWithinTolerance()
        {
            Assert.Equal(304.8, Functions.FootToMm(1), 9);
            Assert.Equal(1, Functions.MmToFoot(304.8), 9);
            Assert.Equal(2.8316846592, Functions.CubicFootToCubicMeter(100), 9);

            Assert.True(Functions.IsAlmostEqual(1, 1 + 1e-6));
            // A difference exactly equal to the tolerance does not count as almost equal.
            Assert.False(Functions.IsAlmostEqual(1, 1.5, 0.5));
            Assert.Equal((0, -1, 1), (Functions.Compare(1, 1 + 1e-10), Functions.Compare(1, 2), Functions.Compare(2, 1)));
        }

        class Row
        {
            public string Name { get; set; }
            public List<int> Sizes { get; set; }
            public string Note { get; set; }
        }

        [Fact]
        public void Csv_HasTheTitleThenOneLinePerObject()
        {
            string title = "T:";
            var rows = new List<Row> { new Row { Name = "a", Sizes = new List<int> { 1, 2 }, Note = "n" }, new Row { Name = "b", Sizes = new List<int>() } };

            // The title is passed by ref and comes back with the property names appended. A List
            // property expands into its items joined by the separator, and an empty list or a null
            // property gives an empty field, so row b becomes "b;;". The title line ends with a
            // bare line feed, while each row ends with Environment.NewLine.
            string csv = Functions.ListObjectToCSV(rows, ref title, ";");

            Assert.Equal("T:Name;Sizes;Note", title);
            Assert.Equal("T:Name;Sizes;Note\na;1;2;n" + Environment.NewLine + "b;;" + Environment.NewLine, csv);
        }

        [Fact]
        public void Urls_AreCheckedForWebOrAnyScheme()
        {
            Assert.True(Functions.isUrlValide("https://www.exemple.fr/page"));
            // isUrlValide rejects ftp and a missing scheme, while isUrlValide2 accepts ftp but
            // rejects a space in the path.
            Assert.False(Functions.isUrlValide("ftp://www.exemple.fr"));
            Assert.False(Functions.isUrlValide("exemple.fr"));
            Assert.True(Functions.isUrlValide2("ftp://www.exemple.fr"));
            Assert.False(Functions.isUrlValide2("http://www.exemple.fr/a b"));
        }

        [Fact]
        public void Normals_AreClockwiseInPlan()
        {
            XYZ fromPoint = Functions.GetNormalPoint(new XYZ(2, 0, 0));
            XYZ fromLine = Functions.GetNormalLigne(new Curve(new XYZ(1, 1, 0), new XYZ(1, 4, 0)));

            // Both results are unit vectors turned a quarter clockwise in plan. (2,0,0) gives
            // (0,-1,0), and the line running up from y=1 to y=4 gives (1,0,0).
            Assert.Equal((0.0, -1.0, 0.0), (fromPoint.X, fromPoint.Y, fromPoint.Z));
            Assert.Equal((1.0, 0.0, 0.0), (fromLine.X, fromLine.Y, fromLine.Z));
        }
    }
}
