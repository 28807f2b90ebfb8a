// Stand-in for Infragistics.Win.IUIElementDrawFilter: a caller's hook that draws over the parts of a
// control. The control asks which phases the filter wants for a part, then calls it for them.

namespace Infragistics.Win
{
    public interface IUIElementDrawFilter
    {
        DrawPhase GetPhasesToFilter(ref UIElementDrawParams drawParams);

        /// <summary>Returns True when the filter has drawn the phase itself.</summary>
        bool DrawElement(DrawPhase drawPhase, ref UIElementDrawParams drawParams);
    }
}
