// Stand-in for the native document engine: a class's validation forms, one per validation instance, as the
// validation designer and the validation module use them. A class without a form of its own shows its parent
// class's; creating one gives the class its own (empty, not yet initialized) form; deleting it gives a new
// one. New items take the form's default fonts, the forms' 8.25 pt font unless set. A default layout places each field of the class under the one before it on one tab, with its field
// label (layout 1 beside it, layout 2 above it); a table field gets a table. Fields, field labels and viewers
// of a form are found by their field name. A folder has a validation panel of its own once one is created, whose
// default layout places the folder's fields in the same way; its background is white unless set. The fields, buttons, tables and groups of a tab, group or folder
// panel share one tab order: an item added with none comes last, and ItemByTabIndex(i) is the i-th item of its
// collection in that order. A tab knows its position on its form. Items are anchored at the top left unless set otherwise. A button's mapping is read back
// by its position, as AddMapping stored it; a column header by its column's name, as AddColumnHeader stored it, and a
// localization by its language, as AddLocalization stored it.
using System;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscProjectClass
    {
        /// <summary>The class with the ID (a validation form names its class by ID).</summary>
        public override CscClass ClassByID(int ClassID) => get_ClassByID(ClassID);
    }

    internal partial class CscClassClass
    {
        private static string FormKey(object instanceId) => "ValidationForm(" + System.Convert.ToInt32(Unwrap(instanceId) ?? 0) + ")";

        /// <summary>The class's own form of the instance, made (empty) on first use.</summary>
        public override CscValidationForm LocalValidationForm(object InstanceID) =>
            Child<CscValidationForm>(FormKey(InstanceID), () => new CscValidationFormClass { Values = { ["OwnerClassId"] = ClassID } });

        public override CscValidationForm get_LocalValidationForm(object InstanceID) => LocalValidationForm(InstanceID);

        /// <summary>The form that the class shows: its own when it has one, else its parent class's.</summary>
        public override CscValidationForm ValidationForm(object InstanceID)
        {
            if (!Values.ContainsKey(FormKey(InstanceID)) && ParentClass is CscClassClass parent && parent.Owner is CscClassClass)
                return parent.ValidationForm(InstanceID);
            return LocalValidationForm(InstanceID);
        }

        public override void CreateValidationForm(object InstanceID) => LocalValidationForm(InstanceID);

        /// <summary>Replaces the class's own form by a new one; an initialized one gets one empty tab.</summary>
        public override void DeleteValidationForm(bool Initialized, object InstanceID)
        {
            Values.Remove(FormKey(InstanceID));
            if (!Initialized) return;
            var form = (CscValidationFormClass)LocalValidationForm(InstanceID);
            form.ValidationTabs.Add(new CscValidationTabClass());
            form.Values["Initialized"] = true;
        }
    }

    internal partial class CscValidationFormClass
    {
        /// <summary>The font that new items take unless one is set: the default font of the forms (8.25 pt).</summary>
        internal const string DefaultFontDesc = "Microsoft Sans Serif;825;0;0;0";

        public override string DefaultFieldFontDesc { get => Values.ContainsKey("DefaultFieldFontDesc") ? base.DefaultFieldFontDesc : DefaultFontDesc; set => base.DefaultFieldFontDesc = value; }

        public override string DefaultLabelFontDesc { get => Values.ContainsKey("DefaultLabelFontDesc") ? base.DefaultLabelFontDesc : DefaultFontDesc; set => base.DefaultLabelFontDesc = value; }

        public override void CreateDefaultLayout() => DefaultLayout(false);

        public override void CreateDefaultLayout2() => DefaultLayout(true);

        private void DefaultLayout(bool labelsAbove)
        {
            var tabs = (EngineCollection)ValidationTabs;
            tabs.Items.Clear();
            var tab = new CscValidationTabClass();
            ValidationTabs.Add(tab);
            var owner = Owner as CscClassClass;
            int top = 8;
            foreach (CscFieldDef field in owner == null ? Enumerable.Empty<CscFieldDef>() : ((EngineCollection)owner.Fields).Items.Cast<CscFieldDef>())
            {
                if (field.FieldType == CscExtractionFieldType.CscFieldTypeTable)
                {
                    tab.ValidationTables.Add(new CscValidationTableClass { FieldName = field.Name, Left = 8, Top = top, Width = 480, Height = 150 });
                    top += 158;
                    continue;
                }
                var label = new CscValidationFieldLabelClass { FieldName = field.Name, Left = 8, Top = top, Width = 120, Height = 21, FontDesc = DefaultLabelFontDesc };
                label.Values["Text"] = field.Name;
                tab.ValidationFieldLabels.Add(label);
                if (labelsAbove) top += 21;
                tab.ValidationFields.Add(new CscValidationFieldClass { FieldName = field.Name, Left = labelsAbove ? 8 : 136, Top = top, Width = 200, Height = 21, FontDesc = DefaultFieldFontDesc });
                top += 29;
            }
            Values["Initialized"] = true;
        }
    }

    internal partial class CscValidationTabClass
    {
        /// <summary>The tab's position among its form's tabs.</summary>
        public override object IndexOnValidationForm => Owner is EngineCollection tabs ? tabs.IndexOf(this) : 0;
    }

    internal partial class CscFolderDefClass
    {
        /// <summary>The folder's own validation panel, or null until one is created.</summary>
        public override object LocalFolderValidationPanel => Values.TryGetValue("FolderValidationPanel", out var panel) ? panel : null;

        public override void CreateFolderValidationPanel() => FolderValidationPanel.ToString();

        public override void DeleteFolderValidationPanel() => Values.Remove("FolderValidationPanel");
    }

    internal partial class CscFolderValidationPanelClass
    {
        /// <summary>The panel's background colours ("R;G;B"), white unless set.</summary>
        public override string BackColor { get => Values.ContainsKey("BackColor") ? base.BackColor : "255;255;255"; set => base.BackColor = value; }

        public override string Backcolor2 { get => Values.ContainsKey("Backcolor2") ? base.Backcolor2 : "255;255;255"; set => base.Backcolor2 = value; }

        /// <summary>Each folder field under the one before it, with its field label beside it.</summary>
        public override void CreateDefaultLayout()
        {
            var folder = Owner as CscFolderDefClass;
            int top = 8;
            foreach (CscFolderFieldDef field in folder == null ? Enumerable.Empty<CscFolderFieldDef>() : ((EngineCollection)folder.FolderFields).Items.Cast<CscFolderFieldDef>())
            {
                var label = new CscValidationFieldLabelClass { FieldName = field.Name, Left = 8, Top = top, Width = 120, Height = 21, FontDesc = DefaultLabelFontDesc };
                label.Values["Text"] = field.Name;
                ValidationFieldLabels.Add(label);
                ValidationFields.Add(new CscValidationFieldClass { FieldName = field.Name, Left = 136, Top = top, Width = 200, Height = 21, FontDesc = DefaultFieldFontDesc });
                top += 29;
            }
        }

        public override string DefaultFieldFontDesc { get => Values.ContainsKey("DefaultFieldFontDesc") ? base.DefaultFieldFontDesc : CscValidationFormClass.DefaultFontDesc; set => base.DefaultFieldFontDesc = value; }

        public override string DefaultLabelFontDesc { get => Values.ContainsKey("DefaultLabelFontDesc") ? base.DefaultLabelFontDesc : CscValidationFormClass.DefaultFontDesc; set => base.DefaultLabelFontDesc = value; }
    }

    internal partial class CscValidationFieldsClass
    {
        public override bool Exists(string Name) => Items.OfType<CscValidationField>().Any(f => string.Equals(f.FieldName, Name, StringComparison.OrdinalIgnoreCase));
    }

    internal partial class CscValidationFieldLabelsClass
    {
        public override bool Exists(string Name) => Items.OfType<CscValidationFieldLabel>().Any(f => string.Equals(f.FieldName, Name, StringComparison.OrdinalIgnoreCase));
    }

    internal partial class CscValidationViewersClass
    {
        public override bool Exists(string Name) => Items.OfType<CscValidationViewer>().Any(f => string.Equals(f.FieldName, Name, StringComparison.OrdinalIgnoreCase));
    }

    /// <summary>The tab order of the items of a tab, group or folder panel.</summary>
    internal static class TabOrder
    {
        private static int TabIndexOf(object item) => item is EngineObject o && o.Values.TryGetValue("TabIndex", out var v) ? System.Convert.ToInt32(v) : 0;

        /// <summary>Does what ItemByTabIndex and Add of a collection of tab-ordered items do; false for other members.</summary>
        internal static bool Call(EngineCollection items, string name, object[] args, out object result)
        {
            result = null;
            if ((name == "ItemByTabIndex" || name == "get_ItemByTabIndex") && args.Length == 1)
            {
                result = items.Items.OrderBy(TabIndexOf).ElementAt(System.Convert.ToInt32(EngineObject.Unwrap(args[0])));
                return true;
            }
            if (name == "Add" && args.Length == 1 && EngineObject.Unwrap(args[0]) is EngineObject item && TabIndexOf(item) == 0 && items.Owner != null)
            {
                var siblings = items.Owner.Values.Values.OfType<EngineCollection>().SelectMany(c => c.Items);
                item.Values["TabIndex"] = 1 + siblings.Select(TabIndexOf).DefaultIfEmpty(0).Max();
            }
            return false;
        }
    }

    internal partial class CscValidationFieldsClass
    {
        protected override object Call(string name, object[] args) => TabOrder.Call(this, name, args, out var result) ? result : base.Call(name, args);
    }

    internal partial class CscValidationButtonsClass
    {
        protected override object Call(string name, object[] args) => TabOrder.Call(this, name, args, out var result) ? result : base.Call(name, args);
    }

    internal partial class CscValidationTablesClass
    {
        protected override object Call(string name, object[] args) => TabOrder.Call(this, name, args, out var result) ? result : base.Call(name, args);
    }

    internal partial class CscValidationGroupsClass
    {
        protected override object Call(string name, object[] args) => TabOrder.Call(this, name, args, out var result) ? result : base.Call(name, args);
    }

    // An item with no anchoring set is anchored at the top left (5, a control's default), so that it keeps its place
    // when its panel is resized.
    internal partial class CscValidationFieldClass
    {
        public override int Anchoring { get => Values.ContainsKey("Anchoring") ? base.Anchoring : 5; set => base.Anchoring = value; }
    }

    internal partial class CscValidationButtonClass
    {
        public override int Anchoring { get => Values.ContainsKey("Anchoring") ? base.Anchoring : 5; set => base.Anchoring = value; }

        /// <summary>The mapping at pos, as AddMapping stored it.</summary>
        public override void GetMapping(int pos, out string ssource, out string sdestination, out bool bIQVal)
        {
            var mapping = Call<object[]>("GetMapping", new object[] { pos });
            ssource = Out<string>(mapping[0]);
            sdestination = Out<string>(mapping[1]);
            bIQVal = Out<bool>(mapping[2]);
        }

        /// <summary>The display name and localizations of a column header, as AddColumnHeader stored them (none for another column).</summary>
        public override string GetColHeaderDisplayName(string ColHeaderName) => Out<string>(ColumnHeader(ColHeaderName)?[1]);

        public override CscLocalizations GetColHeaderLocalizations(string ColHeaderName) => (CscLocalizations)ColumnHeader(ColHeaderName)?[2];

        private object[] ColumnHeader(string name) =>
            Values.TryGetValue("ColumnHeaderList", out var headers) ? ((object[])headers).Cast<object[]>().FirstOrDefault(header => (string)header[0] == name) : null;
    }

    internal partial class CscLocalizationsClass
    {
        /// <summary>The text last added for the language; else the default, where the caller falls back to it.</summary>
        public override string GetLocalization(string LangID, bool bUseFallBack) =>
            (Get<object[]>("LocalizationList") ?? new object[0]).Cast<object[]>().LastOrDefault(added => (string)added[1] == LangID)?[0] as string ?? (bUseFallBack ? Default : string.Empty);
    }

    internal partial class CscValidationTableClass
    {
        public override int Anchoring { get => Values.ContainsKey("Anchoring") ? base.Anchoring : 5; set => base.Anchoring = value; }
    }

    internal partial class CscValidationGroupClass
    {
        public override int Anchoring { get => Values.ContainsKey("Anchoring") ? base.Anchoring : 5; set => base.Anchoring = value; }
    }

    internal partial class CscValidationLabelClass
    {
        public override int Anchoring { get => Values.ContainsKey("Anchoring") ? base.Anchoring : 5; set => base.Anchoring = value; }
    }

    internal partial class CscValidationViewerClass
    {
        public override int Anchoring { get => Values.ContainsKey("Anchoring") ? base.Anchoring : 5; set => base.Anchoring = value; }
    }
}
