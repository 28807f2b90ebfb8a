// Stand-in for DevExpress.Utils.SuperToolTipSetupArgs: the title and contents a super tool tip is set
// up with.

namespace DevExpress.Utils
{
    public class SuperToolTipSetupArgs
    {
        public SuperToolTipSetupArgs(SuperToolTip superTip)
        {
            Title = new ToolTipTitleItem();
            Contents = new ToolTipItem();
        }

        public ToolTipTitleItem Title { get; private set; }

        public ToolTipItem Contents { get; private set; }
    }
}
