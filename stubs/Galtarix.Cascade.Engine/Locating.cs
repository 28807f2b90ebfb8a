// Stand-in for the native document engine: locating with a locator definition. A definition keeps the locator method
// assigned to it (hands it its project, and takes the method's own sub-fields where it names them), and its field type is the one that method requires. A class locates with its definition at an index: the document gets the definition's locator field
// (made where it has none), and the field's alternatives are the values that the locator finds, where its method is
// one of the locator stand-ins (Galtarix.Cascade.StandIn.ExtractionMethod): one alternative per word it takes, with
// the word's text, place and page; where it is an evaluator stand-in, the alternatives it takes from its input locators'
// fields, or the one alternative whose sub-fields it fills from them (each with the characters of its text, at its
// confidence, and the tag of the alternative it takes). What the native engine's own locators compute
// is not computed: those find nothing. The locators that a definition depends on are its source locator and the input
// locators of its method. A document that a class locates gets the class's locator fields in the class's order, as the
// engine gives them. A document made one of a class gets the class's fields, a table field with the columns of the
// table model that its definition names (each named as its global column).
// A class extracts a document (not classified: the document becomes one of that class) by
// locating with each of its locators, each field taking the best alternative of the locator that it names (valid where
// its confidence reaches its definition's locator threshold, or where the definition is always valid).
// A definition's method is exported to a file of its own (kept as a project keeps it) and imported from one.
// The extraction method registry knows the extraction methods of the locator stand-ins that are present beside the
// engine stand-in (the Galtarix.Cascade.*.dll files that hold Galtarix.Cascade.StandIn.ExtractionMethod classes), by
// their names, with their display names, descriptions and abilities, and creates them by name.
// A locator alternatives finder gives the alternatives of a document's locator field within a rectangle of a page, placed
// in the rectangle.
// A document made from a text file has the words of that text (one page; a word per run of non-blanks, placed by its
// line and column). A table locator's field holds its table in one alternative (empty: locating tables is the native
// engine's work).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscLocatorDefClass
    {
        /// <summary>The method assigned to the definition, handed the definition's project and class; null where it has none.</summary>
        public override ICscExtractionMethod LocatorMethod => Values.TryGetValue("LocatorMethod", out var method) ? InProject(method) : null;

        /// <summary>The method, a locator stand-in's one given the definition's project (where a database locator finds
        /// its database) and the ID of the class that holds the definition.</summary>
        private ICscExtractionMethod InProject(object method)
        {
            if (Unwrap(method) is Galtarix.Cascade.StandIn.ExtractionMethod standIn)
            {
                standIn.Project = Find<CscProjectClass>();
                if (HoldingClass != null) standIn.ClassId = ClassID;
            }
            return (ICscExtractionMethod)method;
        }

        public override void RemoveLocatorMethod() => Values.Remove("LocatorMethod");

        public override void RemoveLocatorMethod(object force) => RemoveLocatorMethod();

        public override void AssignLocatorMethod(ICscExtractionMethod pLocatorMethod, object force) => Assign(pLocatorMethod);

        public override void AssignLocatorMethod(ICscExtractionMethod pLocatorMethod) => Assign(pLocatorMethod);

        /// <summary>Keeps the method; the definition takes the method's own sub-fields where the method names them.</summary>
        private void Assign(ICscExtractionMethod method)
        {
            Set("LocatorMethod", method);
            var names = (Unwrap(InProject(method)) as Galtarix.Cascade.StandIn.ExtractionMethod)?.SubFieldNames;
            if (names == null) return;
            SubFieldCount = names.Count;
            for (int i = 0; i < names.Count; i++) this[i] = names[i];
        }

        public override CscExtractionFieldType FieldType =>
            Values.ContainsKey("FieldType") || !Values.ContainsKey("LocatorMethod") ? base.FieldType : (CscExtractionFieldType)(int)LocatorMethod.RequiredFieldType;

        /// <summary>Writes the definition's method, with its settings as a project keeps them, to the file FileName in
        /// the folder ExportPath (FileName alone where the path is empty).</summary>
        public override void ExportLocatorMethod(string FileName, string ExportPath)
        {
            if (LocatorMethod == null) throw new InvalidOperationException("The locator " + Name + " has no method to export.");
            var exported = new CscLocatorDefClass();
            exported.Values["LocatorMethod"] = Unwrap(LocatorMethod);
            EngineFile.Save(exported, Path.Combine(ExportPath ?? string.Empty, FileName));
        }

        /// <summary>Takes the method of a file that ExportLocatorMethod wrote, as if it were assigned.</summary>
        public override void ImportLocatorMethod(string FileName, string ImportPath)
        {
            var imported = new CscLocatorDefClass();
            EngineFile.Load(imported, Path.Combine(ImportPath ?? string.Empty, FileName));
            if (imported.LocatorMethod == null) throw new InvalidDataException("The file " + FileName + " holds no locator method.");
            Assign(imported.LocatorMethod);
        }

        public override void ImportLocatorMethod(string FileName, string ImportPath, object force) => ImportLocatorMethod(FileName, ImportPath);
    }

    internal partial class CscExtractionMethodRegistryClass
    {
        private static List<Galtarix.Cascade.StandIn.ExtractionMethod> methods;

        /// <summary>One method of each kind that the locator stand-ins beside the engine stand-in hold, in the order of
        /// their files and names.</summary>
        private static List<Galtarix.Cascade.StandIn.ExtractionMethod> Methods()
        {
            if (methods != null) return methods;
            var found = new List<Galtarix.Cascade.StandIn.ExtractionMethod>();
            string folder = Path.GetDirectoryName(typeof(EngineFactory).Assembly.Location);
            foreach (string file in Directory.GetFiles(folder, "Galtarix.Cascade.*.dll").OrderBy(f => f, StringComparer.OrdinalIgnoreCase))
            {
                Type[] types;
                try
                {
                    types = Assembly.Load(AssemblyName.GetAssemblyName(file)).GetTypes();
                }
                catch (ReflectionTypeLoadException e)
                {
                    types = e.Types.Where(t => t != null).ToArray();
                }
                catch (Exception)
                {
                    continue;
                }
                found.AddRange(types.Where(t => t.IsPublic && !t.IsAbstract && typeof(Galtarix.Cascade.StandIn.ExtractionMethod).IsAssignableFrom(t) && t.GetConstructor(Type.EmptyTypes) != null)
                    .OrderBy(t => t.Name, StringComparer.Ordinal).Select(t => (Galtarix.Cascade.StandIn.ExtractionMethod)Activator.CreateInstance(t)));
            }
            return methods = found;
        }

        private static int Find(string name) => Methods().FindIndex(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase));

        public override int Count => Methods().Count;

        public override string get_Name(int Index) => Methods()[Index].Name;

        public override string get_DisplayName(int Index) => Methods()[Index].DisplayName;

        public override string get_Description(int Index) => Methods()[Index].Description;

        public override bool get_CanLocate(int Index) => Methods()[Index].CanLocate;

        public override bool get_CanExtract(int Index) => Methods()[Index].CanExtract;

        public override bool ItemExists(string Name) => Find(Name) >= 0;

        public override int get_ItemIndex(string Name)
        {
            int index = Find(Name);
            if (index < 0) throw new ArgumentException("No extraction method is registered under the name " + Name + ".", "Name");
            return index;
        }

        /// <summary>A new method of the kind registered under the name.</summary>
        public override ICscExtractionMethod CreateExtractionMethod(string Name) =>
            (ICscExtractionMethod)Activator.CreateInstance(Methods()[get_ItemIndex(Name)].GetType());

        public override void Refresh() => methods = null;
    }

    internal partial class CscClassClass
    {
        public override void Locate(CscXDocument pXDoc, int LocatorIndex)
        {
            var definition = Locators.ItemByIndex(LocatorIndex);
            var document = (CscXDocument)Unwrap(pXDoc);
            var fields = (CscXDocFieldsClass)document.Locators;
            InitializeXDocLocators(document);
            var field = (CscXDocField)fields.Item("ItemByName", definition.Name) ?? fields.Create(definition.Name);
            var alternatives = (CscXDocFieldAlternativesClass)field.Alternatives;
            alternatives.Items.Clear();
            var method = Unwrap(definition.LocatorMethod) as Galtarix.Cascade.StandIn.ExtractionMethod;
            if (method == null) return;
            foreach (var word in method.Locate(document))
            {
                var alternative = new CscXDocFieldAlternativeClass();
                alternative.Values["Text"] = word.Text;
                alternative.Values["Confidence"] = 1;
                foreach (var key in new[] { "Left", "Top", "Width", "Height", "PageIndex" }) alternative.Values[key] = ((EngineObject)Unwrap(word)).Values[key];
                alternatives.AddItem(alternative, -1);
            }

            foreach (var input in method.Evaluate(document).ToList())
            {
                var alternative = new CscXDocFieldAlternativeClass();
                alternative.Values["Text"] = input.Text;
                alternative.Values["Confidence"] = input.Confidence;
                alternative.Values["Left"] = input.Left;
                alternative.Values["Top"] = input.Top;
                alternative.Values["Width"] = input.Width;
                alternative.Values["Height"] = input.Height;
                alternative.Values["PageIndex"] = input.PageIndex;
                alternatives.AddItem(alternative, -1);
            }

            // A table locator's field holds its table in one alternative, an empty one where nothing is found.
            if (alternatives.Items.Count == 0 && method.RequiredFieldType == CscExtractionFieldType.CscFieldTypeTable)
                alternatives.AddItem(new CscXDocFieldAlternativeClass(), -1);

            var subFields = method.EvaluateSubFields(document).ToList();
            if (subFields.Count == 0) return;
            var made = new CscXDocFieldAlternativeClass();
            made.Values["Confidence"] = 1;
            foreach (var pair in subFields)
            {
                var subField = made.SubFields.Create(pair.Key);
                if (pair.Value == null) continue;
                subField.Text = pair.Value.Text;
                subField.Confidence = pair.Value.Confidence;
                subField.Left = pair.Value.Left;
                subField.Top = pair.Value.Top;
                subField.Width = pair.Value.Width;
                subField.Height = pair.Value.Height;
                subField.PageIndex = pair.Value.PageIndex;
                ((EngineObject)Unwrap(subField)).Values["StringTag"] = pair.Value.StringTag;
                foreach (char c in subField.Text ?? string.Empty)
                    ((CscXDocCharsClass)Unwrap(subField.Chars)).Items.Add(CscXDocCharsClass.NewChar(c.ToString(), subField.Confidence));
            }
            made.Values["Text"] = string.Join(" ", subFields.Where(p => p.Value != null).Select(p => p.Value.Text));
            alternatives.AddItem(made, -1);
        }

        /// <summary>Gives the document a locator field for each of the class's locators that it has none for.</summary>
        public override void InitializeXDocLocators(CscXDocument pXDoc)
        {
            var fields = (CscXDocFieldsClass)((CscXDocument)Unwrap(pXDoc)).Locators;
            for (int i = 0; i < Locators.Count; i++)
                if (fields.Item("ItemByName", Locators.ItemByIndex(i).Name) == null) fields.Create(Locators.ItemByIndex(i).Name);
        }

        /// <summary>Makes the document one of the class: its extraction class, and a field for each of the class's
        /// fields in the class's order, of the field's type (without a value; InitializeXDocFieldsPreserve keeps the
        /// values of the fields that the document has); a new table field's table has its table model's columns.</summary>
        public override void InitializeXDocFields(CscXDocument pXDoc) => InitializeFields(pXDoc, false);

        public override void InitializeXDocFieldsPreserve(CscXDocument pXDoc) => InitializeFields(pXDoc, true);

        private void InitializeFields(CscXDocument pXDoc, bool preserve)
        {
            var document = (CscXDocumentClass)Unwrap(pXDoc);
            document.ExtractionClass = Name;
            var fields = (CscXDocFieldsClass)document.Fields;
            var had = fields.Items.Cast<CscXDocFieldClass>().ToList();
            fields.Items.Clear();
            foreach (CscFieldDef definition in ((EngineCollection)Fields).Items)
            {
                var kept = preserve ? had.FirstOrDefault(f => string.Equals(f.Name, definition.Name, StringComparison.OrdinalIgnoreCase)) : null;
                if (kept != null) fields.AddItem(kept, -1);
                var field = (CscXDocFieldClass)Unwrap(kept ?? fields.Create(definition.Name));
                field.Values["FieldType"] = definition.FieldType;
                if (kept == null && !string.IsNullOrEmpty(definition.TableModelName)) AddColumns(field, definition.TableModelName);
            }
        }

        /// <summary>The table of a new table field gets a column for each column of the table model that its definition
        /// names, named as the column's global column (its default display name).</summary>
        private void AddColumns(CscXDocFieldClass field, string tableModelName)
        {
            var project = Find<CscProjectClass>();
            var model = project?.TableModels.ItemByName(tableModelName);
            var columns = (CscXDocTableColumnsClass)Unwrap(field.Table.Columns);
            for (int i = 0; model != null && i < model.ModelColumns.Count; i++)
            {
                var column = new CscXDocTableColumnClass();
                column.Values["Name"] = project.GlobalColumns.ItemByID((int)model.ModelColumns.ItemByIndex(i).GlobalColumnID)?.DisplayNameLocalizations.Default;
                columns.AddItem(column, -1);
            }
        }

        /// <summary>Extracts the document with the class (the class is not computed: the document becomes one of this
        /// class): each of its locators locates in turn, and a field takes the best (first) alternative of the locator
        /// that it names, or that alternative's sub-field where it names one. A field so filled is valid where its
        /// confidence reaches its definition's locator threshold, or where its definition is always valid.</summary>
        public override void Extract(CscXDocument pXDoc)
        {
            InitializeXDocFields(pXDoc);
            var document = (CscXDocument)Unwrap(pXDoc);
            for (int i = 0; i < Locators.Count; i++) Locate(document, i);
            var locators = (CscXDocFieldsClass)document.Locators;
            foreach (CscFieldDef definition in ((EngineCollection)Fields).Items)
            {
                var located = string.IsNullOrEmpty(definition.Locator) ? null : (CscXDocFieldClass)locators.Item("ItemByName", definition.Locator);
                if (located == null || located.Alternatives.Count == 0) continue;
                var field = (CscXDocFieldClass)((CscXDocFieldsClass)document.Fields).Item("ItemByName", definition.Name);
                if (string.IsNullOrEmpty(definition.LocatorSubField)) field.InitFromAlternative(0, located);
                else
                {
                    var subField = (EngineObject)((EngineCollection)located.Alternatives.ItemByIndex(0).SubFields).Item("ItemByName", definition.LocatorSubField);
                    if (subField == null) continue;
                    foreach (var key in new[] { "Confidence", "Left", "Top", "Width", "Height", "PageIndex" })
                        if (subField.Values.ContainsKey(key)) field.Values[key] = subField.Values[key];
                    field.Text = System.Convert.ToString(subField.Values.ContainsKey("Text") ? subField.Values["Text"] : "");
                }

                field.Valid = definition.AlwaysValid || field.Confidence >= definition.LocatorThreshold;
            }
        }

        /// <summary>The names of the class's locators before the one at an index.</summary>
        public override string[] AllLocatorsBeforeIndex(int Index) =>
            Enumerable.Range(0, Math.Min(Index, Locators.Count)).Select(i => Locators.ItemByIndex(i).Name).ToArray();

        /// <summary>The class's locators whose results the definition evaluates: its source locator and its method's input
        /// locators, those of each of its sub-fields.</summary>
        public override string[] DependentLocators(CscLocatorDef CscLocatorDef)
        {
            var inputs = new List<string> { CscLocatorDef.SourceLocator };
            var method = CscLocatorDef.LocatorMethod;
            for (int s = 0; method != null && s < Math.Max(1, CscLocatorDef.SubFieldCount); s++)
                for (int i = 0; i < method.GetInputLocatorCount(s); i++)
                {
                    string subField = string.Empty;
                    inputs.Add(method.GetInputLocator(s, i, ref subField));
                }

            return Enumerable.Range(0, Locators.Count).Select(i => Locators.ItemByIndex(i).Name).Where(n => !string.IsNullOrEmpty(n) && inputs.Contains(n)).ToArray();
        }
    }

    internal partial class CscLocatorAlternativesFinderClass
    {
        /// <summary>Finds the alternatives of the document's locator field LocatorName that lie within the rectangle on the
        /// page and whose confidence reaches Threshold (a percentage), placed in the rectangle.</summary>
        public override void Locate(int Left, int Top, int Width, int Height, int PageIndex, CscXDocument document)
        {
            var found = new List<object>();
            var locators = ((CscXDocument)Unwrap(document)).Locators;
            var alternatives = locators.get_Exists(LocatorName) ? locators.get_ItemByName(LocatorName).Alternatives : null;
            for (int i = 0; alternatives != null && i < alternatives.Count; i++)
            {
                var a = alternatives.ItemByIndex(i);
                if (a.PageIndex != PageIndex || a.Left < Left || a.Top < Top || a.Left + a.Width > Left + Width || a.Top + a.Height > Top + Height || a.Confidence * 100 < Threshold) continue;
                var alternative = new CscLocatorAlternativeClass();
                alternative.Values["Confidence"] = a.Confidence;
                alternative.Values["Left"] = a.Left - Left;
                alternative.Values["Top"] = a.Top - Top;
                alternative.Values["Width"] = a.Width;
                alternative.Values["Height"] = a.Height;
                found.Add(alternative);
            }

            // AlternativeCount and GetAlternative(i) read this list.
            Values["AlternativeList"] = found.ToArray();
        }
    }

    internal partial class CscXDocumentClass
    {
        public override CscXDocWords Words => Child<CscXDocWords>("Words", TextWords);

        /// <summary>The words of the document's text source files.</summary>
        private object TextWords()
        {
            var words = new CscXDocWordsClass();
            int line = 0;
            foreach (CscCDocSourceFileClass source in ((CscCDocSourceFilesClass)CDoc.SourceFiles).Items)
            {
                if (!IsTextFile(source.FileName, source.FileType)) continue;
                string content = File.Exists(source.FileName) ? File.ReadAllText(source.FileName) : source.FileName;
                foreach (string textLine in content.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None))
                {
                    int inLine = 0;
                    foreach (Match run in Regex.Matches(textLine, @"\S+"))
                    {
                        var word = new CscXDocWordClass();
                        word.Values["Text"] = run.Value;
                        word.Values["PageIndex"] = 0;
                        word.Values["LineIndex"] = line;
                        word.Values["IndexInTextLine"] = inLine++;
                        word.Values["IndexOnDocument"] = words.Items.Count;
                        word.Values["IndexOnPage"] = words.Items.Count;
                        word.Values["Left"] = run.Index * 10;
                        word.Values["Top"] = line * 20;
                        word.Values["Width"] = run.Length * 10;
                        word.Values["Height"] = 16;
                        words.AddItem(word, -1);
                    }
                    line++;
                }
            }
            return words;
        }
    }
}
