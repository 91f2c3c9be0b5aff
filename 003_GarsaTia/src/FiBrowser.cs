/*
 * Writes per-user Internet Explorer feature-control values that set how the web browser control
 * behaves inside the running executable. Both public methods take the executable's file name, log
 * it and return early for the two listed host processes. They then pass each feature name and
 * value to SetBrowserFeatureControlKey, which stores a DWORD named after the executable.
 * GetBrowserEmulationMode supplies the emulation value from the installed Internet Explorer
 * version. SetBrowserFeatureControlOnlyEmulation writes only that key, while
 * SetBrowserFeatureControl writes it plus the full feature list.
 */
using System;
using System.Diagnostics;
using System.IO;
using FiDownloader;
using Microsoft.Win32;

namespace GarsaTia
{
    public class FiBrowser
    {
        /// <summary>
        /// Force le navigateur à utiliser IE11
        /// </summary>
        public static void SetBrowserFeatureControlOnlyEmulation()
        {
            // Get The Name of EXE file
            string fileName = Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName);
            FiLog.StaticMessage("eatureControl settings=" + fileName, 0);

            // The comparison ignores case, so "DEVENV.EXE" also matches, and in these two
            // processes nothing is written to the registry.
            if (string.Compare(fileName, "devenv.exe", true) == 0 || string.Compare(fileName, "XDesProc.exe", true) == 0)
                return;

            // Only the emulation key is written, so other feature values already stored for this
            // executable name stay as they are.
            SetBrowserFeatureControlKey("FEATURE_BROWSER_EMULATION", fileName, GetBrowserEmulationMode()); // Nécessaire pour forcer IE11
        }
        /// <summary>
        /// Autorise les nouvelles fonctionalites du navigateur
        /// </summary>
        public static void SetBrowserFeatureControl()
        {
            // Get The Name of EXE file
            string fileName = Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName);
            FiLog.StaticMessage("eatureControl settings=" + fileName, 0);

            if (string.Compare(fileName, "devenv.exe", true) == 0 || string.Compare(fileName, "XDesProc.exe", true) == 0)
                return;

            // Each call writes its own key, so their order does not matter, and a value already
            // stored for this executable is overwritten. A 1 turns the feature on for this
            // executable and a 0 turns it off.
            SetBrowserFeatureControlKey("FEATURE_BROWSER_EMULATION", fileName, GetBrowserEmulationMode()); // Nécessaire pour forcer IE11
            SetBrowserFeatureControlKey("FEATURE_AJAX_CONNECTIONEVENTS", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_ENABLE_CLIPCHILDREN_OPTIMIZATION", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_MANAGE_SCRIPT_CIRCULAR_REFS", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_DOMSTORAGE", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_GPU_RENDERING", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_IVIEWOBJECTDRAW_DMLT9_WITH_GDI", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_DISABLE_LEGACY_COMPRESSION", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_LOCALMACHINE_LOCKDOWN", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_BLOCK_LMZ_OBJECT", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_BLOCK_LMZ_SCRIPT", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_DISABLE_NAVIGATION_SOUNDS", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_SCRIPTURL_MITIGATION", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_SPELLCHECKING", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_STATUS_BAR_THROTTLING", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_TABBED_BROWSING", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_VALIDATE_NAVIGATE_URL", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_WEBOC_DOCUMENT_ZOOM", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_WEBOC_POPUPMANAGEMENT", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_WEBOC_MOVESIZECHILD", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_ADDON_MANAGEMENT", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_WEBSOCKET", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_WINDOW_RESTRICTIONS", fileName, 0);
            SetBrowserFeatureControlKey("FEATURE_XMLHTTP", fileName, 1);
            SetBrowserFeatureControlKey("FEATURE_BLOCK_INPUT_PROMPTS", fileName, 1);
        }

        /// <summary>
        /// Maps the installed major version to an emulation number: versions 7 to 10 give their
        /// version times 1000, and anything else gives 11000.
        /// </summary>
        private static uint GetBrowserEmulationMode()
        {
            int browserVersion = 7;
            using (var ieKey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Internet Explorer",
                RegistryKeyPermissionCheck.ReadSubTree,
                System.Security.AccessControl.RegistryRights.QueryValues))
            {
                // svcVersion is read first and Version only when svcVersion is absent; if both are
                // missing, an ApplicationException is thrown.
                var version = ieKey.GetValue("svcVersion");
                if (null == version)
                {
                    version = ieKey.GetValue("Version");
                    if (null == version)
                        throw new ApplicationException("Microsoft Internet Explorer is required!");
                }
                // Only the text before the first dot counts, so "11.0.9600" gives 11 and
                // "8.0.7601" gives 8. If that text does not parse, TryParse stores 0 and replaces
                // the starting 7.
                int.TryParse(version.ToString().Split('.')[0], out browserVersion);
            }

            uint mode = 11000; // Internet Explorer 11. Webpages containing standards-based !DOCTYPE directives are displayed in IE11 Standards mode. 
            // There is no default branch, so 11, 0 and any other unlisted version keep 11000.
            switch (browserVersion)
            {
                case 7:
                    mode = 7000; // Webpages containing standards-based !DOCTYPE directives are displayed in IE7 Standards mode. 
                    break;
                case 8:
                    mode = 8000; // Webpages containing standards-based !DOCTYPE directives are displayed in IE8 mode. 
                    break;
                case 9:
                    mode = 9000; // Internet Explorer 9. Webpages containing standards-based !DOCTYPE directives are displayed in IE9 mode. 		
                    break;
                case 10:
                    mode = 10000; // Internet Explorer 10.Webpages containing standards-based !DOCTYPE directives are displayed in IE10 mode.
                    break;
            }

            return mode;
        }

        /// <summary>
        /// CreateSubKey opens the feature key under the current user's hive for writing, creating
        /// it first if it is missing.
        /// </summary>
        private static void SetBrowserFeatureControlKey(string feature, string appName, uint value)
        {
            using (var key = Registry.CurrentUser.CreateSubKey(
                String.Concat(@"Software\Microsoft\Internet Explorer\Main\FeatureControl\", feature),
                RegistryKeyPermissionCheck.ReadWriteSubTree))
            {
                // The logged text joins the value and the kind name with no separator, e.g.
                // "Emulation= app.exe-11000DWord".
                FiLog.StaticMessage(String.Concat("Emulation= ", appName, "-", value, Microsoft.Win32.RegistryValueKind.DWord), 0);
                key.SetValue(appName, value, RegistryValueKind.DWord);
            }
        }
    }
}
