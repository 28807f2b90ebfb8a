// Stand-in for Infragistics.Shared.SubObjectBase: the base of the sub-objects that a designer fills (appearances,
// tools); ForceApplyResources names the nested objects whose resources the designer applies, kept as set.

namespace Infragistics.Shared
{
    public class SubObjectBase
    {
        public string ForceApplyResources { get; set; }
    }
}
