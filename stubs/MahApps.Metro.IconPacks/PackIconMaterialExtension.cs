// Stand-in for MahApps.Metro.IconPacks' PackIconMaterial markup: an icon of the Material pack, named by its kind. The
// stand-in has no glyphs: it gives a text that names the kind.
using System;
using System.Windows.Controls;
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/iconpacks", "MahApps.Metro.IconPacks")]

namespace MahApps.Metro.IconPacks
{
    public enum PackIconMaterialKind
    {
        Home,
        Information,
        Magnify
    }

    [MarkupExtensionReturnType(typeof(TextBlock))]
    public class PackIconMaterialExtension : MarkupExtension
    {
        public PackIconMaterialKind Kind { get; set; }

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return new TextBlock { Text = Kind.ToString() };
        }
    }
}
