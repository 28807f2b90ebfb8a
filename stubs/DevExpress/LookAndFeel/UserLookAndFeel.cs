// Stand-in for DevExpress.LookAndFeel.UserLookAndFeel: the skin a control (or, for Default, the whole
// application) is drawn with. Changing the skin of Default raises StyleChanged, on which the stand-in
// ribbon and forms take the skin's colors.
using System;
using DevExpress.Skins;

namespace DevExpress.LookAndFeel
{
    public class UserLookAndFeel
    {
        public static readonly UserLookAndFeel Default = new UserLookAndFeel();

        private string skinName = "Blue";

        public UserLookAndFeel()
        {
            Painter = new SkinPainters(this);
        }

        public event EventHandler StyleChanged;

        public string SkinName
        {
            get { return skinName; }
            set
            {
                skinName = value;
                if (StyleChanged != null)
                {
                    StyleChanged(this, EventArgs.Empty);
                }
            }
        }

        public SkinPainters Painter { get; private set; }

        internal SkinContainer Skin
        {
            get { return SkinManager.Default.GetSkin(skinName); }
        }

        public void SetSkinStyle(string skinName)
        {
            SkinName = skinName;
        }
    }
}
