// Stand-in for the native document engine (see EngineObject.cs): a locator definition keeps the locator method
// (a locator type library's object) assigned to it.
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscLocatorDefClass
    {
        public override void AssignLocatorMethod(ICscExtractionMethod pLocatorMethod, object force) => Set("LocatorMethod", pLocatorMethod);

        public override void AssignLocatorMethod(ICscExtractionMethod pLocatorMethod) => Set("LocatorMethod", pLocatorMethod);
    }
}
