// Stand-in for the MaterialDesignThemes package, which no registry here serves: it maps the
// package's XAML namespace to MaterialDesignThemes.Wpf and holds PopupBox with the members that
// UIExecutable's MainWindow.xaml sets. The box shows its content in place.
using System.Windows.Controls;
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://materialdesigninxaml.net/winfx/xaml/themes", "MaterialDesignThemes.Wpf")]

namespace MaterialDesignThemes.Wpf
{
    public enum PopupBoxPlacementMode
    {
        BottomAndAlignRightEdges
    }

    public class PopupBox : ContentControl
    {
        public PopupBoxPlacementMode PlacementMode { get; set; }

        public bool StaysOpen { get; set; }
    }
}
