using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;

namespace GarsaTia.Language
{
    /// <summary>
    /// The language file: one entry per text ID, with its French and English labels.
    /// </summary>
    public class FiLanguage
    {
        public List<DralaliaLanguage> listLanguage = new List<DralaliaLanguage>();
    }

    public class DralaliaLanguage
    {
        public string ID { get; set; }
        public string NomFr { get; set; }
        public string NomEn { get; set; }
    }

    public class FiSerializerLg
    {
        /// <summary>
        /// Reads a file written by an XmlSerializer of FiLanguage.
        /// </summary>
        public static FiLanguage DeSerializeObject(string sPathFile)
        {
            using (var reader = new StreamReader(sPathFile))
            {
                return (FiLanguage)new XmlSerializer(typeof(FiLanguage)).Deserialize(reader);
            }
        }
    }
}
