// Stand-in for DevExpress.XtraBars.Ribbon.RibbonControlStyle.

namespace DevExpress.XtraBars.Ribbon
{
    /// <summary>
    /// DevExpress has more styles, such as Office2013; this stub has only these three.
    /// </summary>
    public enum RibbonControlStyle
    {
        Default,
        Office2007,
        Office2010
    }
}
