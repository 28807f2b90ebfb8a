using System.Windows;

// NumericUpDown's default style (its DefaultStyleKey) is in Themes/Generic.xaml of this assembly.
[assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)]
