// Stand-in for the painters of a DevExpress look and feel (LookAndFeel.Painter): group panel, border
// and button.

namespace DevExpress.LookAndFeel
{
    public class SkinPainters
    {
        internal SkinPainters(UserLookAndFeel lookAndFeel)
        {
            GroupPanel = new ObjectPainter(lookAndFeel, 0);
            Border = new ObjectPainter(lookAndFeel, 1);
            Button = new ObjectPainter(lookAndFeel, 2);
        }

        public ObjectPainter GroupPanel { get; private set; }

        public ObjectPainter Border { get; private set; }

        public ObjectPainter Button { get; private set; }
    }
}
