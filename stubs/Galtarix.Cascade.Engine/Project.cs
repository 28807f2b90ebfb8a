// Stand-in for the native document engine: the project (Galtarix.Cascade.Project.CscProjectClass) with its class
// tree, and the classes and class collections. A project holds a root class whose sub-classes are the base classes;
// classes are found by name, ID and index, added, renamed, moved and deleted; the project is saved to and loaded from
// the stand-in's own XML file (EngineFile), with its read and write passwords; a class's sample documents are
// the Sample<n>.xdc files of its folder under Samples beside the project file. A class's fields are added and inserted
// with their type, and a name is taken (ItemExistsRec) where the class or a class below it has a field of that name;
// a class below another lists that class's fields and locators first, marked Derived, which are renamed only there;
// the same for the folder fields of a folder and the folders below it. The project's script variables (and script
// resources) are found by their key, which Add refuses where it is taken. Its OCR error pairs are read back as
// AddOCRError stored them. The RaiseEvent... calls fire the
// matching event of the project's script batch. Classification, training and the script engine are the engine's
// work: such calls give no result.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscProjectClass
    {
        public override CscClass RootClass => Child<CscClass>("RootClass", () => CscClassClass.Named("", 0));

        public override CscClasses BaseClasses => RootClass.SubClasses;

        /// <summary>The definition is valid when every field and locator of each class has a name of its own in the
        /// class; else the message names each class and the names that are missing or stand twice.</summary>
        public override bool ValidateDefinition(out string pErrorMessage)
        {
            var problems = new List<string>();
            foreach (var cls in AllClasses())
                foreach (var list in new[] { (EngineCollection)cls.Fields, (EngineCollection)cls.Locators })
                {
                    var names = list.Items.OfType<EngineObject>().Select(i => i.NameOf() ?? "").ToList();
                    if (names.Contains("")) problems.Add(cls.Name + ": an item without a name");
                    foreach (var twice in names.Where(n => n != "").GroupBy(n => n, StringComparer.OrdinalIgnoreCase).Where(g => g.Count() > 1))
                        problems.Add(cls.Name + ": " + twice.Key + " stands twice");
                }
            pErrorMessage = string.Join("CRLF", problems);
            return problems.Count == 0;
        }

        /// <summary>An OCR error and its replacement, as AddOCRError stored them.</summary>
        public override void GetOCRError(out string pErrorChar, ref string pReplaceChar, int Index)
        {
            var pair = Call<object[]>("GetOCRError", new object[] { Index });
            pErrorChar = (string)pair[0];
            pReplaceChar = (string)pair[1];
        }

        /// <summary>Every class of the project, base classes first, each followed by its sub-classes.</summary>
        internal IEnumerable<CscClassClass> AllClasses()
        {
            var pending = new Stack<CscClassClass>(((CscClassesClass)RootClass.SubClasses).Items.Cast<CscClassClass>().Reverse());
            while (pending.Count > 0)
            {
                var next = pending.Pop();
                yield return next;
                foreach (var sub in ((CscClassesClass)next.SubClasses).Items.Cast<CscClassClass>().Reverse()) pending.Push(sub);
            }
        }

        public override int ClassCount => AllClasses().Count();

        public override CscClass get_ClassByName(string ExtractionClass) =>
            string.IsNullOrEmpty(ExtractionClass) ? RootClass : AllClasses().FirstOrDefault(c => string.Equals(c.Name, ExtractionClass, StringComparison.OrdinalIgnoreCase));

        public override CscClass get_ClassByID(int ClassID) =>
            ClassID == 0 ? RootClass : AllClasses().FirstOrDefault(c => c.ClassID == ClassID);

        public override CscClass get_ClassByIndex(int Index) => AllClasses().ElementAt(Index);

        /// <summary>The project's root folder definition (level 0) is made on first use.</summary>
        public override CscFolderDef get_FolderByLevel(int Level) =>
            Level == 0 ? Child<CscFolderDef>("RootFolder", () => new CscFolderDefClass()) : base.get_FolderByLevel(Level);

        /// <summary>The folder definition of level 0, the top of the project's folder chain.</summary>
        public override CscFolderDef RootFolder => get_FolderByLevel(0);

        public override CscClass AddClass(string ClassName, string ParentClassName)
        {
            if (string.IsNullOrEmpty(ClassName)) throw new ArgumentException("A class needs a name", "ClassName");
            if (get_ClassByName(ClassName) != RootClass && get_ClassByName(ClassName) != null)
                throw new ArgumentException("The project already has a class " + ClassName, "ClassName");
            var parent = get_ClassByName(ParentClassName);
            if (parent == null) throw new ArgumentException("The project has no class " + ParentClassName, "ParentClassName");
            var added = CscClassClass.Named(ClassName, NextClassId());
            ((CscClassesClass)parent.SubClasses).AddItem(added, -1);
            return added;
        }

        private int NextClassId()
        {
            int id = Get<int>("LastClassID") + 1;
            Values["LastClassID"] = id;
            return id;
        }

        private CscClassClass Existing(string name)
        {
            var found = string.IsNullOrEmpty(name) ? null : get_ClassByName(name) as CscClassClass;
            if (found == null) throw new ArgumentException("The project has no class " + name);
            return found;
        }

        public override void DeleteClass(string ClassName)
        {
            var found = Existing(ClassName);
            ((CscClassesClass)found.Owner).Items.Remove(found);
        }

        public override void RenameClass(string OldName, string NewName)
        {
            if (get_ClassByName(NewName) != null) throw new ArgumentException("The project already has a class " + NewName, "NewName");
            Existing(OldName).Values["Name"] = NewName;
        }

        public override void MoveClass(string ClassName, string NewParentName)
        {
            var moved = Existing(ClassName);
            var parent = get_ClassByName(NewParentName);
            if (parent == null) throw new ArgumentException("The project has no class " + NewParentName, "NewParentName");
            for (var up = parent as EngineObject; up != null; up = up.Owner)
                if (up == moved) throw new ArgumentException("A class cannot move under its own sub-class", "NewParentName");
            ((CscClassesClass)moved.Owner).Items.Remove(moved);
            ((CscClassesClass)parent.SubClasses).AddItem(moved, -1);
        }

        /// <summary>A classification view: a classifier of the type given (as the designer names them, e.g.
        /// "AFTextClassifier"; "TiffClassifier" is the image classifier), known by its name; the view classifies nothing here.</summary>
        public override void AddView(string Type, string Name)
        {
            var view = Type == "TiffClassifier" ? new CscImgClassifierClass() : (EngineObject)new CscInstructionClassifierClass();
            view.Values["Name"] = Name;
            view.Values["TypeName"] = Type;
            view.Values["TypeDisplayName"] = Type;
            ((CscViewsClass)Views).AddItem(view, -1);
        }

        public override void DeleteView(string Name) => ((CscViewsClass)Views).Items.RemoveAll(v => ((EngineObject)v).NameOf() == Name);

        public override void Clear()
        {
            Values.Clear();
            IndexedValues.Clear();
            AddDefaultFormatters();
        }

        /// <summary>Saves the project with the application's node, which the OnSave handlers fill anew.</summary>
        public override void Save(string FileName)
        {
            Values["FileName"] = FileName;
            var appNode = new CscXmlNodeClass();
            Handler<_ICscProjectEvents_OnSaveEventHandler>("OnSave")?.Invoke(appNode);
            Values["AppNode"] = appNode;
            EngineFile.Save(this, FileName);
        }

        /// <summary>Loads the project; the OnLoad handlers then read the application's node that was saved with it.</summary>
        public override void Load(string FileName)
        {
            EngineFile.Load(this, FileName);
            Values["FileName"] = FileName;
            CheckReadPassword();
            AskWritePassword();
            Handler<_ICscProjectEvents_OnLoadEventHandler>("OnLoad")?.Invoke(Child<CscXmlNode>("AppNode", () => new CscXmlNodeClass()));
        }

        /// <summary>The project of a configuration set: the file itself (the stand-in keeps no configuration sets).</summary>
        public override void LoadConfiguration(string FileName, string configSetName) => Load(FileName);

        /// <summary>The folders' validation instance, which FolderValidationInstance reads back.</summary>
        public override void SetFolderValidationInstance(int InstanceID) => Values["FolderValidationInstance"] = InstanceID;

        /// <summary>The number of the languages that AddLanguage keeps and GetLanguage(i) gives.</summary>
        public override int LanguagesCount => Call<int>("GetLanguageCount", new object[0]);

        /// <summary>
        /// A class's sample documents are the files Sample0.xdc, Sample1.xdc, ... in Samples\(class path) beside the
        /// project file, named as the locator dialogs name them (path separator "\"; MONO_IOMAP finds them).
        /// </summary>
        private string SampleFile(string className, int index)
        {
            string classPath = string.Empty;
            for (var cls = get_ClassByName(className); cls != null && cls != RootClass; cls = cls.ParentClass)
                classPath = "\\" + cls.Name + classPath;
            return System.IO.Path.GetDirectoryName(FileName ?? string.Empty) + "\\Samples" + classPath + "\\Sample" + index + ".xdc";
        }

        public override int GetSampleDocCount(string ClassName)
        {
            int count = 0;
            while (!string.IsNullOrEmpty(FileName) && System.IO.File.Exists(SampleFile(ClassName, count))) count++;
            return count;
        }

        /// <summary>The sample document of the index, loaded from its file; null where there is none.</summary>
        public override Galtarix.Cascade.XDoc.CscXDocument GetSampleDoc(string ClassName, int DocIndex)
        {
            if (DocIndex < 0 || DocIndex >= GetSampleDocCount(ClassName)) return null;
            var document = new CscXDocumentClass();
            document.Load(SampleFile(ClassName, DocIndex));
            return document;
        }

        public override string SaveToString() => EngineFile.SaveToString(this);

        public override void LoadFromString(string projectXml)
        {
            EngineFile.LoadFromString(this, projectXml);
            CheckReadPassword();
            AskWritePassword();
        }

        public override void Copy(string DestinationPath) => EngineFile.Save(this, DestinationPath);

        private static string Hash(string password) =>
            System.Convert.ToBase64String(SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(password ?? "")));

        public override bool HasReadPassword => Values.ContainsKey("ReadPassword");

        public override void SetReadPassword(string Password)
        {
            if (string.IsNullOrEmpty(Password)) Values.Remove("ReadPassword");
            else Values["ReadPassword"] = Hash(Password);
        }

        public override void SetWritePassword(string OldPassword, string NewPassword)
        {
            object old;
            if (Values.TryGetValue("WritePassword", out old) && (string)old != Hash(OldPassword))
                throw new UnauthorizedAccessException("The old write password is wrong");
            if (string.IsNullOrEmpty(NewPassword)) Values.Remove("WritePassword");
            else Values["WritePassword"] = Hash(NewPassword);
            writePasswordEntered = true;
        }

        public override bool HasWritePassword => Values.ContainsKey("WritePassword");

        /// <summary>Whether the write password was given: on opening, or in setting it.</summary>
        public override bool WritePasswordEntered => writePasswordEntered;

        private bool writePasswordEntered;

        /// <summary>A project with a write password asks for it through AskForWritePassword; it opens whatever the answer.</summary>
        private void AskWritePassword()
        {
            object expected;
            writePasswordEntered = false;
            if (!Values.TryGetValue("WritePassword", out expected)) return;
            string password = "";
            bool cancel = false;
            Handler<_ICscProjectEvents_AskForWritePasswordEventHandler>("AskForWritePassword")?.Invoke(ref password, ref cancel);
            writePasswordEntered = !cancel && Hash(password) == (string)expected;
        }

        /// <summary>A project with a read password opens only when AskForReadPassword gives it.</summary>
        private void CheckReadPassword()
        {
            object expected;
            if (!Values.TryGetValue("ReadPassword", out expected)) return;
            string password = "";
            bool cancel = false;
            Handler<_ICscProjectEvents_AskForReadPasswordEventHandler>("AskForReadPassword")?.Invoke(ref password, ref cancel);
            if (cancel || Hash(password) != (string)expected)
            {
                Values.Clear();
                IndexedValues.Clear();
                throw new UnauthorizedAccessException("The project is protected by a read password");
            }
        }

        protected override object Call(string name, object[] args)
        {
            // RaiseEventX asks the engine to fire the script batch's event X (RaiseEventBatchOpen fires Open).
            if (name.StartsWith("RaiseEvent", StringComparison.Ordinal))
            {
                string eventName = name.Substring("RaiseEvent".Length);
                if (eventName.StartsWith("Batch", StringComparison.Ordinal)) eventName = eventName.Substring("Batch".Length);
                ((CscScriptBatchClass)ScriptBatch).Raise(eventName, args);
                return null;
            }
            return base.Call(name, args);
        }
    }

    internal partial class CscScriptBatchClass
    {
        /// <summary>Fires an event of the script batch; ref arguments come back as the handlers set them.</summary>
        internal void Raise(string name, object[] args)
        {
            var handler = Handler<Delegate>(name);
            if (handler == null || handler.Method.GetParameters().Length != args.Length) return;
            foreach (var single in handler.GetInvocationList())
                single.DynamicInvoke(args);
        }
    }

    internal partial class CscClassClass
    {
        internal static CscClassClass Named(string name, int id)
        {
            var named = new CscClassClass();
            named.Values["Name"] = name;
            named.Values["ClassID"] = id;
            // a class gets its GUID when it is made; the project file keeps it
            named.Values["GUID"] = Guid.NewGuid().ToString("B").ToUpperInvariant();
            return named;
        }

        public override CscClass ParentClass
        {
            get
            {
                var parent = Owner?.Owner as CscClassClass;
                return parent == null || parent.Owner is CscProjectClass ? null : parent;
            }
        }
    }

    internal partial class CscClassesClass
    {
        // The engine counts classes from 1.
        protected override int IndexBase => 1;

        public override CscClass get_ItemByID(int ID) => Items.Cast<CscClass>().FirstOrDefault(c => c.ClassID == ID);

        public override int get_ItemID(int Index) => ((CscClass)Item("ItemByIndex", Index)).ClassID;

        public override bool ItemIDExists(int ID) => get_ItemByID(ID) != null;
    }

    internal partial class CscFieldDefsClass
    {
        /// <summary>Whether the class or a class below it has a field of the name.</summary>
        public override bool ItemExistsRec(string Name) =>
            ItemExists(Name) || Owner is CscClassClass cls && ((CscClassesClass)cls.SubClasses).Items.Cast<CscClass>().Any(sub => sub.Fields.ItemExistsRec(Name));

        public override CscFieldDef AddByName(string Name, Galtarix.Cascade.XDoc.CscExtractionFieldType FieldType, object GroupName)
        {
            var field = base.AddByName(Name, FieldType, GroupName);
            ((EngineObject)field).Values["FieldType"] = FieldType;
            return field;
        }

        public override void Insert(int Index, CscFieldDef pNewField, Galtarix.Cascade.XDoc.CscExtractionFieldType FieldType)
        {
            var field = (EngineObject)Unwrap(pNewField);
            field.Values["FieldType"] = FieldType;
            AddItem(field, Index);
        }

        protected override object GetValue(string name)
        {
            Inherit();
            return base.GetValue(name);
        }

        protected override object GetIndexedValue(string name, object[] index)
        {
            Inherit();
            return base.GetIndexedValue(name, index);
        }

        protected override object Call(string name, object[] args)
        {
            Inherit();
            RefuseDerivedRename(this, name, args);
            return base.Call(name, args);
        }

        /// <summary>The engine renames a derived field or locator only in the class that defines it.</summary>
        internal static void RefuseDerivedRename(EngineCollection items, string name, object[] args)
        {
            if (name == "Rename" && args.Length == 2 && items.Item("Item", args[0]) is EngineObject item && item.Values.TryGetValue("Derived", out var derived) && (bool)derived)
                throw new ArgumentException("The " + (item is CscFieldDefClass ? "field " : "locator ") + args[0] + " is derived from the class "
                    + ((CscClassClass)items.Owner).ParentClass.Name + ": it can be renamed only there.");
        }

        /// <summary>A class below another lists that class's fields first, as derived fields of its own (of their
        /// name and type; each names the parent's locator until it is given another one in this class), then its own
        /// fields.</summary>
        private void Inherit()
        {
            var parent = (Owner as CscClassClass)?.ParentClass as CscClassClass;
            var inherited = new List<object>();
            if (parent != null)
            {
                var parentFields = (CscFieldDefsClass)parent.Fields;
                parentFields.Inherit();
                var derived = Items.OfType<CscFieldDefClass>().Where(f => f.Derived).ToList();
                foreach (CscFieldDefClass field in parentFields.Items)
                {
                    var copy = derived.FirstOrDefault(d => d.Source == field) ?? derived.FirstOrDefault(d => d.Source == null && d.Name == field.Name);
                    if (copy == null)
                    {
                        copy = new CscFieldDefClass { Owner = this };
                        copy.Values["Derived"] = true;
                    }
                    derived.Remove(copy);
                    copy.Source = field;
                    copy.Values["Name"] = field.Name;
                    copy.Values["FieldType"] = field.FieldType;
                    if (copy.Locator == Convert<string>(copy.Values.TryGetValue("InheritedLocator", out var followed) ? followed : null))
                        copy.Values["Locator"] = copy.Values["InheritedLocator"] = field.Locator;
                    inherited.Add(copy);
                }
            }
            var own = Items.Where(i => !(i is CscFieldDefClass field && field.Derived)).ToList();
            Items.Clear();
            Items.AddRange(inherited);
            Items.AddRange(own);
        }
    }

    internal partial class CscFieldDefClass
    {
        /// <summary>The field of the class above that a derived field stands for (found by name after loading).</summary>
        internal CscFieldDefClass Source;
    }

    internal partial class CscLocatorDefsClass
    {
        protected override object GetValue(string name)
        {
            Inherit();
            return base.GetValue(name);
        }

        protected override object GetIndexedValue(string name, object[] index)
        {
            Inherit();
            return base.GetIndexedValue(name, index);
        }

        protected override object Call(string name, object[] args)
        {
            Inherit();
            CscFieldDefsClass.RefuseDerivedRename(this, name, args);
            return base.Call(name, args);
        }

        /// <summary>A class below another lists that class's locators first, as derived locators of its own (of their
        /// name; each keeps the method that it is given in this class), then its own locators.</summary>
        private void Inherit()
        {
            var parent = ((Owner as CscClassClass)?.ParentClass as CscClassClass)?.Locators as CscLocatorDefsClass;
            parent?.Inherit();
            var derived = Items.OfType<CscLocatorDefClass>().Where(l => l.Derived).ToList();
            var inherited = new List<object>();
            foreach (CscLocatorDefClass locator in parent?.Items ?? new List<object>())
            {
                var copy = derived.FirstOrDefault(d => d.Source == locator) ?? derived.FirstOrDefault(d => d.Source == null && d.Name == locator.Name)
                    ?? new CscLocatorDefClass { Owner = this };
                derived.Remove(copy);
                copy.Source = locator;
                copy.Values["Derived"] = true;
                copy.Values["Name"] = locator.Name;
                inherited.Add(copy);
            }
            var own = Items.Where(i => !(i is CscLocatorDefClass locator && locator.Derived)).ToList();
            Items.Clear();
            Items.AddRange(inherited);
            Items.AddRange(own);
        }
    }

    internal partial class CscLocatorDefClass
    {
        /// <summary>The locator of the class above that a derived locator stands for (found by name after loading).</summary>
        internal CscLocatorDefClass Source;
    }

    internal partial class CscFolderFieldDefsClass
    {
        /// <summary>Whether the folder or a folder below it has a folder field of the name.</summary>
        public override bool ItemExistsRec(string Name) =>
            ItemExists(Name) || Owner is CscFolderDefClass folder && folder.ChildFolder != null && folder.ChildFolder.FolderFields.ItemExistsRec(Name);
    }

    internal partial class CscScriptVariableClass
    {
        /// <summary>A variable's key is its name in the collection.</summary>
        public override string Key => NameOf() ?? string.Empty;
    }

    internal partial class CscScriptVariablesClass
    {
        public override void Add(string Key, string Value)
        {
            if (string.IsNullOrEmpty(Key) || ItemExists(Key)) throw new ArgumentException("The key " + Key + " is empty or already in use.", "Key");
            var variable = new CscScriptVariableClass();
            variable.Values["Name"] = Key;
            variable.Values["Value"] = Value;
            AddItem(variable, -1);
        }

        /// <summary>The value of the variable of the key, which is added where there is none.</summary>
        public override void Set(string Key, string Value)
        {
            if (!ItemExists(Key)) Add(Key, Value);
            else get_ItemByName(Key).Value = Value;
        }
    }

    internal partial class CscViewsClass
    {
        // The engine counts views from 1.
        protected override int IndexBase => 1;
    }

    internal partial class CscFolderDefClass
    {
        /// <summary>The folder definitions form one chain: none below a folder until one is made there.</summary>
        public override CscFolderDef ChildFolder => Values.TryGetValue("ChildFolder", out var child) ? (CscFolderDef)child : null;
    }
}
