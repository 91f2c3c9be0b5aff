using System;
using System.IO;

namespace GarsaTia.Utils
{
    /// <summary>
    /// Reads an INI file as the Windows profile API does: section and key names ignore case, and a
    /// missing section or key gives an empty string.
    /// </summary>
    public class FiIniFile
    {
        private readonly string sPathIniFile;

        public FiIniFile(string sPath)
        {
            sPathIniFile = sPath;
        }

        public string IniReadValue(string Section, string Key)
        {
            string sCurrentSection = null;
            foreach (string sLine in File.ReadAllLines(sPathIniFile))
            {
                string s = sLine.Trim();
                if (s.StartsWith("[") && s.EndsWith("]"))
                {
                    sCurrentSection = s.Substring(1, s.Length - 2).Trim();
                    continue;
                }
                int iEqual = s.IndexOf('=');
                if (iEqual > 0 && string.Equals(sCurrentSection, Section, StringComparison.OrdinalIgnoreCase)
                    && string.Equals(s.Substring(0, iEqual).Trim(), Key, StringComparison.OrdinalIgnoreCase))
                    return s.Substring(iEqual + 1).Trim();
            }
            return "";
        }
    }
}
