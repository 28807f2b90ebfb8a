// Stand-in for DevExpress.UserSkins.OfficeSkins: registers the Office skins with the skin manager.
using System.Drawing;
using DevExpress.Skins;

namespace DevExpress.UserSkins
{
    public static class OfficeSkins
    {
        public static void Register()
        {
            // Each Office skin here is just three fixed colors, whereas DevExpress OfficeSkins
            // registers full skins built from elements and images.
            SkinManager.Default.Register(new SkinContainer("Office 2007 Blue", Color.FromArgb(191, 219, 255), Color.FromArgb(101, 147, 207), Color.FromArgb(221, 236, 254)));
            SkinManager.Default.Register(new SkinContainer("Office 2007 Black", Color.FromArgb(83, 83, 83), Color.FromArgb(45, 45, 45), Color.FromArgb(150, 150, 150)));
            SkinManager.Default.Register(new SkinContainer("Office 2007 Silver", Color.FromArgb(208, 212, 221), Color.FromArgb(111, 112, 116), Color.FromArgb(235, 237, 241)));
            SkinManager.Default.Register(new SkinContainer("Office 2010 Blue", Color.FromArgb(207, 221, 238), Color.FromArgb(132, 157, 189), Color.FromArgb(232, 239, 247)));
        }
    }
}
