/*
 * Checks the host-facing helpers: how each family load options class answers when a family already
 * exists, how FiTaskDialog sets its title and writes its output, and which registry values
 * FiBrowser writes for the running executable. The dialog title is static and the registry keys
 * are machine-wide and user-wide. For that reason the tests that change them restore them in a
 * finally block.
 */
using System.Diagnostics;
using System.IO;
using Autodesk.Revit.DB;
using Microsoft.Win32;
using Xunit;

namespace GarsaTia.Tests
{
    public class HostTests
    {
        [Fact]
        public void FamilyLoadOptions_AnswerAsTheirPoliciesSay()
        {
            FamilySource source;
            bool overwrite;

            // FiFamilyOptionAlwaysLoad loads and overwrites parameter values, while the
            // WithoutOverite variant loads but keeps them. FiFamilyOptionYesOrNo takes the shared
            // family from the loaded file, with overwrite.
            Assert.True(new FiFamilyOptionAlwaysLoad().OnFamilyFound(true, out overwrite));
            Assert.True(overwrite);
            Assert.True(new FiFamilyOptionAlwaysLoad().OnSharedFamilyFound(null, true, out source, out overwrite));
            Assert.Equal((FamilySource.Family, true), (source, overwrite));

            Assert.True(new FiFamilyOptionAlwaysLoadWithoutOveriteParameterValue().OnFamilyFound(true, out overwrite));
            Assert.False(overwrite);
            Assert.True(new FiFamilyOptionAlwaysLoadWithoutOveriteParameterValue().OnSharedFamilyFound(null, true, out source, out overwrite));
            Assert.Equal((FamilySource.Family, false), (source, overwrite));

            Assert.True(new FiFamilyOptionYesOrNo().OnSharedFamilyFound(null, true, out source, out overwrite));
            Assert.Equal((FamilySource.Family, true), (source, overwrite));
        }

        [Fact]
        public void TaskDialog_TakesTheNewTitleAndFallsBackWhenItIsEmpty()
        {
            try
            {
                FiTaskDialog.SetNewTitle("Mon outil");
                // The dialog goes to standard output as title, caption, message and log text, with
                // the new title used as both title and caption.
                Assert.Equal("TaskDialog: Mon outil | Mon outil | Fichier absent |    Log=42" + System.Environment.NewLine,
                    ConsoleCapture.Of(() => FiTaskDialog.Show("Fichier absent", "42")));

                FiTaskDialog.SetNewTitle("");
                // An empty title falls back to the default one.
                Assert.StartsWith("TaskDialog: Dralalia-BiM | Dralalia-BiM | Fichier absent",
                    ConsoleCapture.Of(() => FiTaskDialog.Show("Fichier absent")));
            }
            finally
            {
                // Null restores the default title for later tests.
                FiTaskDialog.SetNewTitle(null);
            }
        }

        [Fact]
        public void Browser_WritesTheFeatureValuesForThisExecutable()
        {
            // Feature values are keyed by the file name of the running executable.
            string exe = Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName);
            // The test's own stand-in for an installed browser.
            using (var ie = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Microsoft\Internet Explorer"))
            {
                try
                {
                    ie.SetValue("svcVersion", "9.11.9600");
                    FiBrowser.SetBrowserFeatureControlOnlyEmulation();
                    // The emulation value follows the major version in svcVersion: 9 gives 9000
                    // and 11 gives 11000.
                    Assert.Equal(9000, Feature("FEATURE_BROWSER_EMULATION", exe));

                    ie.SetValue("svcVersion", "11.0.9600");
                    // Beyond emulation, the full setup turns XMLHTTP and DOM storage on and spell
                    // checking off.
                    FiBrowser.SetBrowserFeatureControl();
                    Assert.Equal(11000, Feature("FEATURE_BROWSER_EMULATION", exe));
                    Assert.Equal(1, Feature("FEATURE_XMLHTTP", exe));
                    Assert.Equal(1, Feature("FEATURE_DOMSTORAGE", exe));
                    Assert.Equal(0, Feature("FEATURE_SPELLCHECKING", exe));
                }
                finally
                {
                    // Removing the value leaves the key as it was before the test.
                    ie.DeleteValue("svcVersion");
                }
            }
        }

        static int Feature(string feature, string exe)
        {
            using (var key = Registry.CurrentUser.OpenSubKey(@"Software\Microsoft\Internet Explorer\Main\FeatureControl\" + feature))
                return (int)key.GetValue(exe);
        }
    }
}
