// Stand-in for the native document engine: what a field or locator definition knows of its class. A definition gives
// the ID of the class that holds it, and the definition that it stands for (a derived one: that of the class above, up
// to where it is defined). A field's display name is the default of its display name localizations. A class names the
// trainable locators behind a locator's sub-field as "Locator.SubField": the locator itself where its method trains
// that sub-field (for table output, a method with a table model), else those behind the input locators that the method
// reads the sub-field from. It maps each of those to the field of the class that the locator's sub-field fills, as
// "Locator.SubField.Field" (the first such field where several are). A locator definition initializes a field as
// its training data: a sub-field for each of its own. A locator's display name is its name unless one is set.
using System.Collections.Generic;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscFieldDefClass
    {
        private CscClassClass HoldingClass => Owner?.Owner as CscClassClass;

        public override int ClassID => HoldingClass?.ClassID ?? 0;

        public override CscFieldDef GetDefinition(bool skipRootClass)
        {
            var above = HoldingClass?.ParentClass;
            return Derived && above != null && above.Fields.ItemExists(Name) ? above.Fields.ItemByName(Name).GetDefinition(skipRootClass) : this;
        }

        public override string Displayname
        {
            get => DisplayNameLocalizations.Default;
            set => DisplayNameLocalizations.Default = value;
        }
    }

    internal partial class CscLocatorDefClass
    {
        private CscClassClass HoldingClass => Owner?.Owner as CscClassClass;

        public override int ClassID => HoldingClass?.ClassID ?? 0;

        public override string DisplayName => Values.ContainsKey("DisplayName") ? base.DisplayName : Name;

        public override CscLocatorDef GetDefinition()
        {
            var above = HoldingClass?.ParentClass;
            return Derived && above != null && above.Locators.ItemExists(Name) ? above.Locators.ItemByName(Name).GetDefinition() : this;
        }

        public override void InitXDocField(CscXDocField pVal)
        {
            var field = As<CscXDocFieldClass>(pVal);
            field.Values["Name"] = Name;
            field.SubFields.Clear();
            for (int i = 0; i < SubFieldCount; i++) field.SubFields.Create(this[i]);
        }
    }

    internal partial class CscClassClass
    {
        public override string[] TrainableLocatorNameInfoToFieldNameMappings
        {
            get
            {
                var mappings = new List<string>();
                foreach (CscFieldDef fieldDef in ((EngineCollection)Fields).Items)
                {
                    var definition = fieldDef.GetDefinition(false);
                    if (string.IsNullOrEmpty(definition.Locator)) continue;
                    foreach (string trainable in get_TrainableLocatorNameInfos(definition.Locator, definition.LocatorSubField, !string.IsNullOrEmpty(fieldDef.TableModelName)))
                        if (!mappings.Exists(m => m.StartsWith(trainable + ".", System.StringComparison.Ordinal))) mappings.Add(trainable + "." + fieldDef.Name);
                }
                return mappings.ToArray();
            }
        }

        public override string[] get_TrainableLocatorNameInfos(string LocatorName, string SubFieldName, bool HasTableOutput)
        {
            var found = new List<string>();
            AddTrainable(LocatorName, SubFieldName ?? string.Empty, HasTableOutput, found, 0);
            return found.ToArray();
        }

        private void AddTrainable(string locatorName, string subFieldName, bool tableOutput, List<string> found, int depth)
        {
            var definition = Locators.ItemExists(locatorName) ? Locators.ItemByName(locatorName).GetDefinition() : null;
            var method = definition?.LocatorMethod;
            // an input chain longer than the class's locators goes round in a circle
            if (method == null || depth > Locators.Count) return;
            int subField = 0;
            for (int i = 0; i < definition.SubFieldCount; i++)
                if (definition[i] == subFieldName) subField = i;
            if (method.SupportTraining(subField) && (!tableOutput || !string.IsNullOrEmpty(method.TableModelName)))
            {
                found.Add(locatorName + "." + subFieldName);
                return;
            }
            for (int i = 0; i < method.GetInputLocatorCount(subField); i++)
            {
                string inputSubField = string.Empty;
                string input = method.GetInputLocator(subField, i, ref inputSubField);
                if (!string.IsNullOrEmpty(input)) AddTrainable(input, inputSubField ?? string.Empty, tableOutput, found, depth + 1);
            }
        }
    }
}
