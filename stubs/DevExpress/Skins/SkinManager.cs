// Stand-in for DevExpress.Skins.SkinManager: the registered skins, found by name.
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Skins
{
    public class SkinManager
    {
        public static readonly SkinManager Default = new SkinManager();

        private SkinManager()
        {
            // Only these four skins are built in here, each reduced to three fixed colors that the
            // controls are filled and outlined with, whereas the DevExpress skin manager holds
            // many more skins drawn from skin elements and images.
            Skins = new List<SkinContainer>
            {
                new SkinContainer("Blue", Color.FromArgb(213, 228, 242), Color.FromArgb(101, 147, 207), Color.FromArgb(227, 239, 255)),
                new SkinContainer("Black", Color.FromArgb(83, 83, 83), Color.FromArgb(30, 30, 30), Color.FromArgb(120, 120, 120)),
                new SkinContainer("Caramel", Color.FromArgb(233, 218, 187), Color.FromArgb(161, 127, 75), Color.FromArgb(245, 235, 212)),
                new SkinContainer("Money Twins", Color.FromArgb(190, 214, 232), Color.FromArgb(72, 110, 150), Color.FromArgb(222, 235, 245)),
            };
        }

        public List<SkinContainer> Skins { get; private set; }

        /// <summary>
        /// The skin with this name, or the first one for a name that is not registered.
        /// </summary>
        internal SkinContainer GetSkin(string skinName)
        {
            foreach (SkinContainer skin in Skins)
            {
                if (skin.SkinName == skinName)
                {
                    return skin;
                }
            }
            return Skins[0];
        }

        internal void Register(SkinContainer skin)
        {
            Skins.RemoveAll(s => s.SkinName == skin.SkinName);
            Skins.Add(skin);
        }
    }
}
