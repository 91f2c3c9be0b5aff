using System.IO;

namespace GarsaTia
{
    public class Values
    {
        /// <summary>
        /// The language file read by Functions.GetLanguageString, by default beside this assembly.
        /// </summary>
        public static string sPathLanguageFIle = Path.Combine(Path.GetDirectoryName(typeof(Values).Assembly.Location), "FiLanguage.xml");
    }
}
