using System.Drawing;
using System.IO;

namespace FisaFamily
{
    /// <summary>
    /// One family file of the downloaded archive, as an item of the family list. Its text and its
    /// image key are the file name without extension; Image is the file's associated icon.
    /// </summary>
    public class FamilyItem : System.Windows.Forms.ListViewItem
    {
        public FileInfo fileInfo { get; private set; }

        public string DisplayName { get; private set; }

        public Bitmap Image { get; private set; }

        public FamilyItem(FileInfo file)
        {
            fileInfo = file;
            DisplayName = Path.GetFileNameWithoutExtension(file.Name);
            Image = Icon.ExtractAssociatedIcon(file.FullName).ToBitmap();
            Text = DisplayName;
            ImageKey = DisplayName;
        }
    }
}
