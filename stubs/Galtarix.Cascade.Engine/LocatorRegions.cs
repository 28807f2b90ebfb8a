// Stand-in for the native document engine: a locator's search regions (Galtarix.Cascade.Project.CscLocatorRegionsClass),
// kept as a list of regions, each with its name, position, size, units (a coordinate in percent where its unit flag
// is set, else in millimetres) and pages, and whether the regions are searched (include) or left out (exclude).
using System.Collections.Generic;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscLocatorRegionsClass
    {
        private readonly List<CscLocatorRegionClass> regions = new List<CscLocatorRegionClass>();

        private static readonly CscLocatorRegionUnitPercent[] Units =
        {
            CscLocatorRegionUnitPercent.CscLocRegionUnitPercentLeft, CscLocatorRegionUnitPercent.CscLocRegionUnitPercentTop,
            CscLocatorRegionUnitPercent.CscLocRegionUnitPercentWidth, CscLocatorRegionUnitPercent.CscLocRegionUnitPercentHeight
        };

        public override int AddRegion(string Name, double Left, double Top, double Width, double Height, int Units, int Pages)
        {
            var region = new CscLocatorRegionClass { Name = Name, Left = Left, Top = Top, Width = Width, Height = Height, Pages = Pages };
            foreach (var unit in CscLocatorRegionsClass.Units) region[unit] = (Units & (int)unit) != 0;
            region.Owner = this;
            regions.Add(region);
            return regions.Count - 1;
        }

        public override int GetRegionCount() => regions.Count;

        public override CscLocatorRegion GetRegion(int Index) => regions[Index];

        public override void GetRegion2(int Index, out string pName, out double pLeft, out double pTop, out double pWidth, out double pHeight, out int pUnits, out int pPages)
        {
            var region = regions[Index];
            pName = region.Name;
            pLeft = region.Left;
            pTop = region.Top;
            pWidth = region.Width;
            pHeight = region.Height;
            pPages = region.Pages;
            pUnits = 0;
            foreach (var unit in Units) if (region[unit]) pUnits |= (int)unit;
        }

        public override void RemoveRegion(int Index) => regions.RemoveAt(Index);

        public override void Clear() => regions.Clear();

        public override void SetBackgroundAccessibility(CscLocatorRegionBackgroundType Type) => Values["BackgroundAccessibility"] = Type;

        public override CscLocatorRegionBackgroundType GetBackgroundAccessibility() => Get<CscLocatorRegionBackgroundType>("BackgroundAccessibility");
    }
}
