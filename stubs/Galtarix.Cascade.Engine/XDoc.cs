// Stand-in for the native document engine: the document (Galtarix.Cascade.XDoc.CscXDocumentClass), its source files
// and pages, its fields, and the folder (CscXFolderClass) with its document infos and sub-folders. A document made
// from image files has one page per page of each image (read with System.Drawing; a PDF's pages are counted from its
// page objects), and a page gives its image; fields keep their values and raise the document's change events;
// documents and folders are saved to and loaded from the stand-in's own XML file (EngineFile), a folder's documents
// each in its own file; a folder's documents are made from the image, text and PDF files of a directory. OCR is the
// engine's work: a page's text (and text lines) is the document's words on it, which only a text file gives
// (Locating.cs). A document info's fields to correct are its document's fields that hold a rejected character. A chars
// collection reads its characters from a chars element (a Char element each, with its Text and Conf).
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscXDocumentClass
    {
        public CscXDocumentClass()
        {
            Values["GUID"] = Guid.NewGuid().ToString("B").ToUpperInvariant();
        }

        public override void RefreshGuid() => Values["GUID"] = Guid.NewGuid().ToString("B").ToUpperInvariant();

        public override void Load(string FileName)
        {
            EngineFile.Load(this, FileName);
            Values["FileName"] = FileName;
        }

        public override void Save()
        {
            if (string.IsNullOrEmpty(FileName)) throw new InvalidOperationException("The document has no file name to save to");
            EngineFile.Save(this, FileName);
            Handler<_ICscXDocumentEvents_DocumentSavedEventHandler>("DocumentSaved")?.Invoke();
        }

        public override void SaveAs(string NewFilename, bool Arg2)
        {
            Values["FileName"] = NewFilename;
            Save();
        }

        public override string SaveToString() => EngineFile.SaveToString(this);

        public override void LoadFromString(string XmlString) => EngineFile.LoadFromString(this, XmlString);

        /// <summary>Makes the document from a source file (an image, a PDF or a text file), one page per page of it.</summary>
        public override void Import(string FileName, string SourceFileType)
        {
            Values.Remove("CDoc");
            Values.Remove("Pages");
            Values.Remove("Fields");
            Values.Remove("Words");
            CDoc.SourceFiles.AppendFile(FileName, SourceFileType);
        }

        internal static bool IsTextFile(string fileName, string fileType) =>
            string.Equals(fileType, "TEXT", StringComparison.OrdinalIgnoreCase) || fileName.EndsWith(".txt", StringComparison.OrdinalIgnoreCase);

        public override CscXDocPages Pages
        {
            get
            {
                var pages = Child<CscXDocPagesClass>("Pages", () => new CscXDocPagesClass());
                // One document page per page of the source files.
                var sourcePages = ((CscCDocPagesClass)CDoc.Pages).Items;
                while (pages.Items.Count < sourcePages.Count)
                {
                    var page = new CscXDocPageClass();
                    var source = (CscCDocPageClass)sourcePages[pages.Items.Count];
                    foreach (var key in new[] { "Width", "XRes", "YRes" }) page.Values[key] = source.Values[key];
                    pages.AddItem(page, -1);
                }
                return pages;
            }
        }

        public override CscXFolder ParentFolder => Find<CscXFolderClass>();

        public override int IndexInFolder
        {
            get
            {
                var info = Find<CscXDocInfoClass>();
                return info == null ? -1 : info.IndexInFolder;
            }
        }

        /// <summary>Raises the document's events for a change of the field at an index.</summary>
        internal void FieldTextChanged(int fieldIndex)
        {
            Changed = true;
            Handler<_ICscXDocumentEvents_FieldTextChangedEventHandler>("FieldTextChanged")?.Invoke(fieldIndex);
            Handler<_ICscXDocumentEvents_FieldChangedEventHandler>("FieldChanged")?.Invoke(fieldIndex);
            Handler<_ICscXDocumentEvents_DocumentModifiedEventHandler>("DocumentModified")?.Invoke();
        }
    }

    internal partial class CscXDocPageClass
    {
        /// <summary>The page's position among its document's pages; -1 where it is in none.</summary>
        private int PageIndex => (Owner as CscXDocPagesClass)?.Items.IndexOf(this) ?? -1;

        /// <summary>The document's text lines on the page.</summary>
        public override CscXDocTextLines TextLines
        {
            get
            {
                var document = Find<CscXDocumentClass>();
                int page = PageIndex;
                if (document == null || page < 0) return base.TextLines;
                var lines = new CscXDocTextLinesClass();
                lines.Items.AddRange(((CscXDocTextLinesClass)document.TextLines).Items.Cast<CscXDocTextLineClass>().Where(l => l.PageIndex == page));
                return lines;
            }
        }

        /// <summary>The page's text: where none is set, the document's words on the page, a line for each of their lines.</summary>
        public override string Text
        {
            get
            {
                var document = Find<CscXDocumentClass>();
                int page = PageIndex;
                if (Values.ContainsKey("Text") || document == null || page < 0) return base.Text;
                var words = ((CscXDocWordsClass)document.Words).Items.Cast<CscXDocWordClass>().Where(w => w.PageIndex == page);
                return string.Join("\r\n", words.GroupBy(w => w.LineIndex).Select(line => string.Join(" ", line.Select(w => w.Text))));
            }
        }
    }

    internal partial class CscXDocRepresentationClass
    {
        /// <summary>A representation of a document has the document's pages and words.</summary>
        public override CscXDocPages Pages => Find<CscXDocumentClass>()?.Pages ?? base.Pages;

        public override CscXDocWords Words => Find<CscXDocumentClass>()?.Words ?? base.Words;
    }

    internal partial class CscXDocFieldsClass
    {
        public override CscXDocField Create(string Name)
        {
            var field = (CscXDocField)Call("Create", new object[] { Name });
            var document = Owner as CscXDocumentClass;
            if (document != null) document.FieldAdded(Name);
            return field;
        }

        public override bool get_Exists(string Name) => IndexOf(Name) >= 0;
    }

    internal partial class CscXDocumentClass
    {
        internal void FieldAdded(string fieldName) =>
            Handler<_ICscXDocumentEvents_FieldAddedEventHandler>("FieldAdded")?.Invoke(fieldName);

        /// <summary>The document's words on the page that lie in the rectangle.</summary>
        public override CscXDocWords GetWordsInRect(int PageIndex, int Left, int Top, int Width, int Height)
        {
            var found = new CscXDocWordsClass();
            found.Items.AddRange(((CscXDocWordsClass)Words).Items.Cast<CscXDocWordClass>().Where(w => w.PageIndex == PageIndex
                && w.Left >= Left && w.Top >= Top && w.Left + w.Width <= Left + Width && w.Top + w.Height <= Top + Height));
            return found;
        }

        /// <summary>The document's text lines, by their index: each with its words in their order, their text and the
        /// rectangle around them on their page.</summary>
        public override CscXDocTextLines TextLines => Child<CscXDocTextLines>("TextLines", () =>
        {
            var lines = new CscXDocTextLinesClass();
            var words = ((CscXDocWordsClass)Words).Items.Cast<CscXDocWordClass>().ToList();
            int lastLine = words.Count == 0 ? -1 : words.Max(w => w.LineIndex);
            for (int i = 0; i <= lastLine; i++)
            {
                var line = new CscXDocTextLineClass();
                var inLine = words.Where(w => w.LineIndex == i).OrderBy(w => w.IndexInTextLine).ToList();
                ((CscXDocWordsClass)line.Words).Items.AddRange(inLine);
                line.Values["IndexOnDocument"] = i;
                if (inLine.Count > 0)
                {
                    line.Values["Text"] = string.Join(" ", inLine.Select(w => w.Text));
                    line.Values["PageIndex"] = inLine[0].PageIndex;
                    line.Values["Left"] = inLine.Min(w => w.Left);
                    line.Values["Top"] = inLine.Min(w => w.Top);
                    line.Values["Width"] = inLine.Max(w => w.Left + w.Width) - inLine.Min(w => w.Left);
                    line.Values["Height"] = inLine.Max(w => w.Top + w.Height) - inLine.Min(w => w.Top);
                }
                lines.AddItem(line, -1);
            }
            return lines;
        });

        /// <summary>The page's text line whose vertical extent holds the position, or null.</summary>
        public override CscXDocTextLine GetTextLineAtPos(int PageIndex, int Top)
        {
            var lines = Pages.ItemByIndex(PageIndex).TextLines;
            for (int i = 0; i < lines.Count; i++)
            {
                var line = lines.ItemByIndex(i);
                if (Top >= line.Top && Top < line.Top + line.Height) return line;
            }
            return null;
        }
    }

    internal partial class CscXDocFieldClass
    {
        public override string Text
        {
            get { return Get<string>("Text"); }
            set
            {
                bool changed = Text != (value ?? "");
                Set("Text", value);
                var fields = Owner as CscXDocFieldsClass;
                var document = fields?.Owner as CscXDocumentClass;
                if (changed && document != null) document.FieldTextChanged(fields.Items.IndexOf(this));
            }
        }

        public override int Index
        {
            get
            {
                var fields = Owner as CscXDocFieldsClass;
                return fields == null ? Get<int>("Index") : fields.Items.IndexOf(this);
            }
        }

        /// <summary>Takes the text, confidence and place of one of the field's alternatives.</summary>
        public override void InitFromAlternative(int Index, CscXDocField pField)
        {
            var source = As<CscXDocFieldClass>(pField) ?? this;
            var alternative = (EngineObject)((CscXDocFieldAlternativesClass)source.Alternatives).Item("ItemByIndex", Index);
            foreach (var key in new[] { "Confidence", "Left", "Top", "Width", "Height", "PageIndex" })
                if (alternative.Values.ContainsKey(key)) Values[key] = System.Convert.ToDouble(alternative.Values[key]);
            Text = System.Convert.ToString(alternative.Values.ContainsKey("Text") ? alternative.Values["Text"] : "");
        }

        /// <summary>Gives the sub-field the field's text, confidence and place.</summary>
        public override void CopyTo(CscXDocSubField pCscXDocSubField)
        {
            var subField = As<CscXDocSubFieldClass>(pCscXDocSubField);
            foreach (var key in new[] { "Text", "Confidence", "Left", "Top", "Width", "Height", "PageIndex" })
                if (Values.ContainsKey(key)) subField.Values[key] = Values[key];
        }

        public override void Clear()
        {
            Text = "";
            Values.Remove("Confidence");
            Values.Remove("Valid");
            Values.Remove("Alternatives");
        }
    }

    internal partial class CscCDocSourceFilesClass
    {
        /// <summary>Adds a source file and a page for each of its pages; gives the file's index.</summary>
        public override int AppendFile(string FileName, string FileType)
        {
            if (!File.Exists(FileName)) throw new FileNotFoundException("File not found: " + FileName, FileName);
            var source = new CscCDocSourceFileClass();
            source.Values["FileName"] = FileName;
            source.Values["FileType"] = FileType ?? "";
            AddItem(source, -1);
            int sourceIndex = Items.Count - 1;
            var pages = (CscCDocPagesClass)((CscCDocumentClass)Owner).Pages;
            foreach (var page in PagesOf(FileName, FileType))
            {
                page.Values["SourceFileName"] = FileName;
                page.Values["SourceFileIndex"] = sourceIndex;
                page.Values["IndexOfSourceFile"] = sourceIndex;
                pages.AddItem(page, -1);
            }
            return sourceIndex;
        }

        public override void AppendText(string Text)
        {
            var source = new CscCDocSourceFileClass();
            source.Values["FileName"] = Text;
            source.Values["FileType"] = "TEXT";
            AddItem(source, -1);
        }

        /// <summary>The pages of a source file with their size and resolution, as far as they can be read here.</summary>
        private static CscCDocPageClass[] PagesOf(string fileName, string fileType)
        {
            if (string.Equals(fileType, "PDF", StringComparison.OrdinalIgnoreCase) || fileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase))
            {
                int count = Regex.Matches(File.ReadAllText(fileName, System.Text.Encoding.GetEncoding(28591)), @"/Type\s*/Page(?![a-zA-Z])").Count;
                return Enumerable.Range(0, Math.Max(count, 1)).Select(i => NewPage(i, 0, 0, 0, 0)).ToArray();
            }
            try
            {
                // read through a stream of the managed file system, which resolves a path written with "\" (MONO_IOMAP)
                using (var file = File.OpenRead(fileName))
                using (var image = System.Drawing.Image.FromStream(file))
                {
                    int count = image.FrameDimensionsList.Contains(FrameDimension.Page.Guid) ? image.GetFrameCount(FrameDimension.Page) : 1;
                    return Enumerable.Range(0, count).Select(i =>
                    {
                        image.SelectActiveFrame(FrameDimension.Page, i);
                        return NewPage(i, image.Width, image.Height, (int)image.HorizontalResolution, (int)image.VerticalResolution);
                    }).ToArray();
                }
            }
            catch (Exception e) when (e is OutOfMemoryException || e is ArgumentException || e is ExternalException)
            {
                // Not an image (a text file, for example): one page.
                return new[] { NewPage(0, 0, 0, 0, 0) };
            }
        }

        private static CscCDocPageClass NewPage(int index, int width, int height, int xRes, int yRes)
        {
            var page = new CscCDocPageClass();
            page.Values["PageIndexInSourceFile"] = index;
            page.Values["Width"] = width;
            page.Values["Height"] = height;
            page.Values["XRes"] = xRes;
            page.Values["YRes"] = yRes;
            page.Values["GUID"] = Guid.NewGuid().ToString("B").ToUpperInvariant();
            return page;
        }
    }

    internal partial class CscCDocPageClass
    {
        /// <summary>The file name of the page's source file: it follows a rename of that file.</summary>
        public override string SourceFileName
        {
            get
            {
                var sources = Find<CscCDocumentClass>()?.SourceFiles as CscCDocSourceFilesClass;
                int index = Get<int>("SourceFileIndex");
                return sources != null && index < sources.Items.Count ? ((CscCDocSourceFile)sources.Items[index]).FileName : Get<string>("SourceFileName");
            }
        }

        private ICscImage image;

        /// <summary>The page's image, read on first use from its page of its source file (a multi-page TIFF's frame)
        /// into the engine's image object (Galtarix.Cascade.Image's CscImageClass, which callers also take as
        /// CscImage). A page that is no image (of a PDF or a text) has none here: there is no renderer.</summary>
        public override ICscImage GetImage()
        {
            if (image == null && !string.IsNullOrEmpty(SourceFileName))
            {
                var loaded = new Galtarix.Cascade.Image.CscImageClass();
                try
                {
                    loaded.Load(SourceFileName, PageIndexInSourceFile);
                    image = loaded;
                }
                catch (Exception e) when (e is OutOfMemoryException || e is ArgumentException || e is ExternalException)
                {
                }
            }
            return image;
        }

        /// <summary>The page's black and white image: the stand-in converts no colours and gives the page's image.</summary>
        public override ICscImage GetBitonalImage(ICscColorConversion settings) => GetImage();

        public override bool IsImageLoaded => image != null;

        public override void UnloadImage() => image = null;
    }

    internal partial class CscXDocInfoClass
    {
        /// <summary>A document info's document is written to its own file, where it has one.</summary>
        internal override bool Persists(string name) =>
            !(name == "XDocument" || name == "CscXDocument") || string.IsNullOrEmpty(Get<string>("FileName"));

        /// <summary>The document, read from its file on first use (or a new one where the info has no file).</summary>
        public override CscXDocument XDocument
        {
            get
            {
                object loaded;
                if (!Values.TryGetValue("XDocument", out loaded) || loaded == null)
                {
                    var document = new CscXDocumentClass();
                    if (!string.IsNullOrEmpty(FileName)) document.Load(FileName);
                    Set("XDocument", document);
                    document.Owner = this;
                    Values["InitialVerified"] = document.Verified;
                    loaded = document;
                }
                return (CscXDocument)loaded;
            }
        }

        public override CscXDocument CscXDocument => XDocument;

        /// <summary>The names of the fields to correct: the document's fields that hold a rejected character.</summary>
        private string[] CorrectionFields()
        {
            var fields = XDocument.Fields;
            return Enumerable.Range(0, fields.Count).Select(i => fields[i])
                .Where(f => Enumerable.Range(0, f.Chars.Count).Any(j => f.Chars[j].IsRejected)).Select(f => f.Name).ToArray();
        }

        public override int CorrectionFieldsCount => CorrectionFields().Length;

        public override string get_CorrectionField(int Index) => CorrectionFields()[Index];

        public override bool IsDocumentLoaded => Values.ContainsKey("XDocument") && Values["XDocument"] != null;

        /// <summary>The document's file: while it is loaded, the document's own file name (which may be changed before
        /// it is saved), kept when it is unloaded.</summary>
        public override string FileName =>
            IsDocumentLoaded && Values["XDocument"] is CscXDocumentClass document && !string.IsNullOrEmpty(document.FileName) ? document.FileName : Get<string>("FileName");

        public override void UnloadDocument()
        {
            Values["FileName"] = FileName;
            Values.Remove("XDocument");
        }

        public override int PageCount => XDocument.CDoc.Pages.Count;

        public override string ImageFilename(int Page) => ((CscCDocPageClass)((CscCDocPagesClass)XDocument.CDoc.Pages).Items[Page]).SourceFileName;

        public override string get_ImageFilename(int Page) => ImageFilename(Page);

        public override string GetImageFilename(int PageIndex) => ImageFilename(PageIndex);

        public override CscXFolder ParentFolder => Find<CscXFolderClass>();

        public override int IndexInFolder => (Owner as CscXDocInfosClass)?.Items.IndexOf(this) ?? -1;

        public override CscXFolder GetRootFolder() => ((CscXFolderClass)ParentFolder)?.GetRootFolder();

        public override void ReplaceXDoc(CscXDocument pXDoc)
        {
            Set("XDocument", pXDoc);
            var document = As<CscXDocumentClass>(pXDoc);
            if (document != null) document.Owner = this;
        }
    }

    internal partial class CscXDocInfosClass
    {
        public override CscXDocInfo AddByFilename(string XDocFileName) => InsertByFilename(XDocFileName, -1);

        public override CscXDocInfo InsertByFilename(string XDocFileName, int Index)
        {
            var info = new CscXDocInfoClass();
            info.Values["FileName"] = XDocFileName;
            return (CscXDocInfo)AddItem(info, Index);
        }

        public override CscXDocInfo CreateByFilename(string XDocFileName, int Index) => InsertByFilename(XDocFileName, Index);

        public override CscXDocInfo AddByXDoc(CscXDocument pXDoc) => InsertByXDoc(pXDoc, -1);

        public override CscXDocInfo InsertByXDoc(CscXDocument pXDoc, int Index)
        {
            var info = new CscXDocInfoClass();
            var document = As<CscXDocumentClass>(pXDoc);
            info.Values["FileName"] = document?.FileName ?? "";
            info.ReplaceXDoc(pXDoc);
            return (CscXDocInfo)AddItem(info, Index);
        }
    }

    internal partial class CscXFolderClass
    {
        public override void Load(string FileName)
        {
            EngineFile.Load(this, FileName);
            Values["FileName"] = FileName;
        }

        /// <summary>Saves the folder to its file and each loaded document of it (and of its sub-folders) to its own.</summary>
        public override void Save()
        {
            if (string.IsNullOrEmpty(FileName)) throw new InvalidOperationException("The folder has no file name to save to");
            SaveDocuments();
            EngineFile.Save(this, FileName);
        }

        private void SaveDocuments()
        {
            foreach (CscXDocInfoClass info in ((CscXDocInfosClass)DocInfos).Items)
                if (info.IsDocumentLoaded && !string.IsNullOrEmpty(info.FileName))
                    EngineFile.Save(As<EngineObject>(info.Values["XDocument"]), info.FileName);
            foreach (CscXFolderClass folder in ((CscXFoldersClass)Folders).Items)
                folder.SaveDocuments();
        }

        public override CscXFolder ParentFolder => Find<CscXFolderClass>();

        public override bool IsRootFolder => ParentFolder == null;

        public override CscXFolder GetRootFolder() => ParentFolder == null ? this : ParentFolder.GetRootFolder();

        public override int Level => ParentFolder == null ? 0 : ParentFolder.Level + 1;

        public override int IndexInFolder => (Owner as CscXFoldersClass)?.Items.IndexOf(this) ?? -1;

        /// <summary>The documents of the folder and its sub-folders, in order.</summary>
        internal System.Collections.Generic.IEnumerable<CscXDocInfoClass> AllDocuments() =>
            ((CscXDocInfosClass)DocInfos).Items.Cast<CscXDocInfoClass>()
                .Concat(((CscXFoldersClass)Folders).Items.Cast<CscXFolderClass>().SelectMany(f => f.AllDocuments()));

        private System.Collections.Generic.IEnumerable<CscXFolderClass> AllFolders() =>
            new[] { this }.Concat(((CscXFoldersClass)Folders).Items.Cast<CscXFolderClass>().SelectMany(f => f.AllFolders()));

        public override int GetTotalDocumentCount() => AllDocuments().Count();

        public override int GetTotalFolderCount() => AllFolders().Count() - 1;

        public override CscXDocInfo GetDocInfoByGlobalIndex(int Index) => AllDocuments().ElementAt(Index);

        public override CscXFolder GetFolderByGlobalIndex(int GlobalFolderIndex) => AllFolders().Skip(1).ElementAt(GlobalFolderIndex);

        public override int GetNotVerifiedDocumentCount() => AllDocuments().Count(d => !d.Verified);

        public override int GetInvalidDocumentCount() => AllDocuments().Count(d => !d.XDocument.Valid);

        /// <summary>The folders (this one and its sub-folders) that are not valid; one validation instance here.</summary>
        public override int GetInvalidFolderCount(int InstanceIndex) => AllFolders().Count(f => !f.Valid);

        public override void MoveDocumentIntoFolder(CscXDocInfo XDocInfo, int Index)
        {
            var info = As<CscXDocInfoClass>(XDocInfo);
            (info.Owner as CscXDocInfosClass)?.Items.Remove(info);
            ((CscXDocInfosClass)DocInfos).AddItem(info, Index);
        }

        /// <summary>A document for each XDoc file (.xdc) of a folder (and its sub-folders, as documents or as folders),
        /// read from that file when it is first used.</summary>
        public override void InitFromDirectory(string Path, bool ReadRecursive, bool ReadRecursiveAsFolders, bool Arg4) =>
            FromDirectory(Path, ReadRecursive, ReadRecursiveAsFolders, (folder, file) =>
            {
                if (System.IO.Path.GetExtension(file).Equals(".xdc", StringComparison.OrdinalIgnoreCase))
                    ((CscXDocInfosClass)folder.DocInfos).AddByFilename(file);
            });

        private static readonly string[] ImageExtensions = { ".tif", ".tiff", ".png", ".jpg", ".jpeg", ".bmp", ".gif" };

        /// <summary>A document for each image, text and PDF file of a folder (of the kinds asked for), made from that
        /// file (a text file's with its text), its XDoc file named as the source file with the extension .xdc (not
        /// written here).</summary>
        public override void InitFromDirectoryMixedFiles(string Path, bool LoadTif, bool LoadTxt, bool LoadPDF, bool ReadRecursive, bool ReadRecursiveAsFolders) =>
            FromDirectory(Path, ReadRecursive, ReadRecursiveAsFolders, (folder, file) =>
            {
                string extension = System.IO.Path.GetExtension(file).ToLowerInvariant();
                var kind = LoadTif && ImageExtensions.Contains(extension) ? Tuple.Create("TIFF", CscXDocInfoInitMode.CscXDocIIMFromImage)
                    : LoadTxt && extension == ".txt" ? Tuple.Create("TEXT", CscXDocInfoInitMode.CscXDocIIMFromText)
                    : LoadPDF && extension == ".pdf" ? Tuple.Create("PDF", CscXDocInfoInitMode.CscXDocIIMFromPDF) : null;
                if (kind == null) return;
                var document = new CscXDocumentClass();
                document.Import(file, kind.Item1);
                // A text file of the folder is read with its text: the document has it as a representation (its words, Locating.cs).
                if (kind.Item1 == "TEXT") document.Representations.Create("TEXT");
                document.Values["FileName"] = System.IO.Path.ChangeExtension(file, ".xdc");
                var info = (CscXDocInfoClass)((CscXDocInfosClass)folder.DocInfos).AddByXDoc(document);
                info.Values["InitMode"] = kind.Item2;
            });

        /// <summary>Hands each file of a folder, in name order, to add with the folder it goes to; then (where asked) the
        /// files of its sub-folders, to this folder or to a new sub-folder of it for each.</summary>
        private void FromDirectory(string path, bool recursive, bool asFolders, Action<CscXFolderClass, string> add)
        {
            foreach (var file in Directory.GetFiles(path).OrderBy(f => f, StringComparer.OrdinalIgnoreCase)) add(this, file);
            if (!recursive) return;
            foreach (var directory in Directory.GetDirectories(path).OrderBy(d => d, StringComparer.OrdinalIgnoreCase))
            {
                CscXFolderClass target = this;
                if (asFolders)
                {
                    target = new CscXFolderClass();
                    ((CscXFoldersClass)Folders).AddItem(target, -1);
                }
                target.FromDirectory(directory, true, asFolders, add);
            }
        }
    }
}

namespace Galtarix.Cascade.Engine
{
    using System.Linq;
    using Galtarix.Cascade.XDoc;

    internal partial class CscXValuesClass
    {
        private CscXValueClass Find(string key) =>
            Items.Cast<CscXValueClass>().FirstOrDefault(v => string.Equals(v.Key, key, System.StringComparison.OrdinalIgnoreCase));

        /// <summary>Sets the value of a key, adding the key where the values have none.</summary>
        public override void Set(string Key, string NewValue) => Add(Key, NewValue, false);

        public override void Add(string Arg1, string GUID, bool Arg3)
        {
            var value = Find(Arg1);
            if (value == null)
            {
                value = new CscXValueClass();
                value.Values["Key"] = Arg1;
                AddItem(value, -1);
            }
            value.Values["Value"] = GUID;
            value.Values["MustSynchronize"] = Arg3;
        }

        public override string this[string Name] => Find(Name)?.Value ?? "";

        public override CscXValue ItemByName(string Name) => Find(Name);

        public override bool ItemExists(string Arg1) => Find(Arg1) != null;

        public override bool get_ItemExists(string Arg1) => Find(Arg1) != null;

        public override void Delete(string Key)
        {
            var value = Find(Key);
            if (value != null) Items.Remove(value);
        }
    }

    internal partial class CscXDocTableRowClass
    {
        /// <summary>A row has a cell for each column of its table, named as the column.</summary>
        public override CscXDocTableCells Cells
        {
            get
            {
                var cells = Child<CscXDocTableCellsClass>("Cells", () => new CscXDocTableCellsClass());
                var table = Owner?.Owner as CscXDocTableClass;
                var columns = table == null ? null : ((EngineCollection)table.Columns).Items;
                while (columns != null && cells.Items.Count < columns.Count)
                {
                    var cell = new CscXDocTableCellClass();
                    cell.Values["ColumnName"] = ((EngineObject)columns[cells.Items.Count]).NameOf();
                    cell.Values["Name"] = cell.Values["ColumnName"];
                    cells.AddItem(cell, -1);
                }
                return cells;
            }
        }
    }

    /// <summary>A classification result is one engine object, which callers take as the project's result (CscResult)
    /// or as a document's (ICscResult of the XDoc library): the project's result stands in for both.</summary>
    internal partial class CscResultClass : ICscResult
    {
        int ICscResult.Confidence(int SuggestedClass) => (int)Confidence(SuggestedClass);

        double ICscResult.BestConfidence(int Index) => BestConfidence(Index);

        double ICscResult.get_Confidence(int ClassId) => Confidence(ClassId);
    }

    internal partial class CscCDocPageClass
    {
        public override ICscResult ClassificationResult => Child<ICscResult>("ClassificationResult", () => new CscResultClass());
    }

    internal partial class CscXDocPageClass
    {
        public override ICscResult ClassificationResult => Child<ICscResult>("ClassificationResult", () => new CscResultClass());
    }

    internal partial class CscXDocInfoClass
    {
        public override ICscResult ClassificationResult => Child<ICscResult>("ClassificationResult", () => new CscResultClass());
    }

    internal partial class CscXDocTableRowsClass
    {
        public override void Swap(int Index1, int Index2)
        {
            var first = Items[Index1];
            Items[Index1] = Items[Index2];
            Items[Index2] = first;
        }
    }

    internal partial class CscXDocCharsClass
    {
        public override void ParseXml(string xmlText)
        {
            Items.Clear();
            foreach (var element in XElement.Parse(xmlText).Elements("Char"))
                Items.Add(NewChar((string)element.Attribute("Text"), (double?)element.Attribute("Conf") ?? 0));
        }

        public override string Text => string.Concat(Items.Cast<CscXDocCharClass>().Select(c => c.Text));

        internal static CscXDocCharClass NewChar(string text, double confidence)
        {
            var added = new CscXDocCharClass();
            added.Values["Text"] = text;
            added.Values["Conf"] = confidence;
            return added;
        }
    }
}
