// Stand-in for the native document engine: a training set on file (Galtarix.Cascade.Project.CscFileDocSetClass) and
// its document nodes. The set's tree of nodes (folders, and documents with their class and representations) is
// saved to and loaded from the stand-in's own XML file (EngineFile), not the engine's format; SetPathInfo names the
// folder that a representation's relative file name lies in. A node gives the representation of a kind by its tag:
// "XDoc" the XDoc node (whose document is loaded from its file), "Asci"/"XAsc" the text, "Tiff"/"XTif" the TIFF image,
// and none where the node has no representation of that kind. A set's tree is also read from the files of its folder.
using System;
using System.IO;
using System.Linq;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscFileDocSetClass
    {
        public override void SetPathInfo(string path, string extension)
        {
            Values["Path"] = path;
            Values["Extension"] = extension;
        }

        public override void Save(string FileName) => EngineFile.Save(this, FileName);

        /// <summary>The set's tree read from its folder (SetPathInfo): under the root, a document node for each file of
        /// the set's extension, with a representation of the tag's kind made from that file (an XDoc node for "XDoc",
        /// a text for "Asci"). The folder's sub-folders are not read (the designer reads its training folders one by one).</summary>
        public override void LoadDocumentTree(string RepTag)
        {
            var root = new CscDocNodeClass();
            foreach (var file in Directory.GetFiles(Get<string>("Path"), "*." + Get<string>("Extension")).OrderBy(f => f, StringComparer.OrdinalIgnoreCase))
            {
                EngineObject representation;
                if (RepTag == "XDoc")
                {
                    var node = new CscXDocNodeClass();
                    node.SetFileName(file, CscXDocNodeFileType.CscXDocNodeFileTypeXDC);
                    representation = node;
                }
                else if (RepTag == "Asci") representation = new CscTextRepresentationClass { FileName = file };
                else continue;
                var document = new CscDocNodeClass();
                ((EngineCollection)document.Representations).AddItem(representation, -1);
                ((EngineCollection)root.Subnodes).AddItem(document, -1);
            }
            Set("RootDoc", root);
        }

        public override void Load(string FileName)
        {
            string path = Get<string>("Path"), extension = Get<string>("Extension");
            EngineFile.Load(this, FileName);
            SetPathInfo(path, extension);
        }
    }

    internal partial class CscDocNodeClass
    {
        public override CscRepresentation GetRepresentation(string RepTypeName)
        {
            string kind = RepTypeName == "XDoc" ? "XDocNode" : RepTypeName == "Asci" || RepTypeName == "XAsc" ? "TextRepresentation" : "TiffRepresentation";
            var representation = ((EngineCollection)Representations).Items
                .FirstOrDefault(r => r.GetType().GetInterfaces().Any(i => i.Name.EndsWith(kind, StringComparison.Ordinal)));
            if (representation == null) return null;
            var text = representation as CscTextRepresentationClass;
            object folder = null;
            Find<CscFileDocSetClass>()?.Values.TryGetValue("Path", out folder);
            if (text != null && !string.IsNullOrEmpty(folder as string) && !string.IsNullOrEmpty(text.FileName) && !Path.IsPathRooted(text.FileName))
                text.FileName = Path.Combine((string)folder, text.FileName);
            return (CscRepresentation)representation;
        }
    }

    /// <summary>A text is one of a node's representations (the engine's text representation is one).</summary>
    internal partial class CscTextRepresentationClass : CscRepresentation
    {
    }

    /// <summary>An XDoc node is one of a node's representations too; it keeps the file name that is set for it, and
    /// its XDoc is the document loaded from that file on first use, where no document was set.</summary>
    internal partial class CscXDocNodeClass : CscRepresentation
    {
        public override void SetFileName(object XDCFilePath, global::Galtarix.Cascade.Project.CscXDocNodeFileType NodeFileType) => Set("FileName", XDCFilePath as string);

        /// <summary>The document loaded from the node's file is let go; it is loaded again when it is next asked for.</summary>
        public override void UnloadDocument()
        {
            if (!string.IsNullOrEmpty(FileName)) Values.Remove("XDoc");
        }

        public override Galtarix.Cascade.XDoc.CscXDocument XDoc
        {
            get
            {
                if (base.XDoc == null && !string.IsNullOrEmpty(FileName))
                {
                    var document = new CscXDocumentClass();
                    document.Load(FileName);
                    Set("XDoc", document);
                }
                return base.XDoc;
            }
            set { base.XDoc = value; }
        }
    }
}
