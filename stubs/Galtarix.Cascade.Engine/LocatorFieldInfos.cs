// Stand-in for the native document engine (see EngineObject.cs): the fields that the locators before a locator give,
// which that locator can take as its input: one per locator (its name, no sub-field) and one per sub-field of it.
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscLocatorDefsClass
    {
        public override CscLocatorFieldInfos GetSimpleFieldInfosForLocator(int locatorIndex)
        {
            var infos = new CscLocatorFieldInfosClass();
            for (int i = 0; i < locatorIndex && i < Items.Count; i++)
            {
                var locator = (CscLocatorDef)Items[i];
                infos.AddItem(Info(locator.Name, string.Empty), -1);
                for (int s = 0; s < locator.SubFieldCount; s++) infos.AddItem(Info(locator.Name, locator[s]), -1);
            }
            return infos;
        }

        private static CscLocatorFieldInfoClass Info(string locatorName, string subFieldName)
        {
            var info = new CscLocatorFieldInfoClass();
            info.Values["LocatorFieldName"] = locatorName;
            info.Values["SubFieldName"] = subFieldName;
            return info;
        }
    }
}
