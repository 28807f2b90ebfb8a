namespace Galtarix.QUANODOR.AdministrationUI.Properties
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.: the images of the
    ///   buttons (an image that is not in Resources.resx gives null).
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.QUANODOR.AdministrationUI.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static System.Drawing.Bitmap Delete_256_16
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Delete_256_16", resourceCulture); }
        }

        internal static System.Drawing.Bitmap DetailsOff
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("DetailsOff", resourceCulture); }
        }

        internal static System.Drawing.Bitmap DetailsOn
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("DetailsOn", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Export_16_256
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Export_16_256", resourceCulture); }
        }

        internal static System.Drawing.Bitmap FolderDirectoryOpen_256_16
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("FolderDirectoryOpen_256_16", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Globe_All
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Globe_All", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Help_16_256
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Help_16_256", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Icon_Rename
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Icon_Rename", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Import_16_256
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Import_16_256", resourceCulture); }
        }

        internal static System.Drawing.Bitmap LightBulb_16_256
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("LightBulb_16_256", resourceCulture); }
        }

        internal static System.Drawing.Bitmap New_16_256
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("New_16_256", resourceCulture); }
        }

        internal static System.Drawing.Bitmap ReplaceSubString
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("ReplaceSubString", resourceCulture); }
        }

        internal static System.Drawing.Bitmap SearchDatabase_16_256
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("SearchDatabase_16_256", resourceCulture); }
        }

        internal static System.Drawing.Bitmap Up_16_256_blue
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("Up_16_256_blue", resourceCulture); }
        }

        internal static System.Drawing.Bitmap down_16_256_blue
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("down_16_256_blue", resourceCulture); }
        }

        internal static System.Drawing.Bitmap info
        {
            get { return (System.Drawing.Bitmap)ResourceManager.GetObject("info", resourceCulture); }
        }
    }
}
