/*
 * Builds a tree of XDocNode objects that mirrors the contents of a CscXDocument, so a browser
 * control can show and highlight them. The constructor runs BuildTree once, and the finished root
 * is then read through the Tree property. BuildTree calls one Create method for each top-level
 * section. Those methods loop over the document's collections and hand each item to a static
 * GetNodeBy helper. Each node gets a label, the source object, a Highlighting mode, zero or more
 * HighlightInfo regions and a ScriptString holding an accessor expression such as Pages(0) or
 * ItemByName("Total").
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Galtarix.Annotations;
using Galtarix.Cascade.XDoc;
using Galtarix.Memphis.Utils;
using Galtarix.XDocBrowser.Control;

namespace XDocBrowserControl
{
    /// <summary>
    /// Built for a single document. All node creation happens during construction, and the tree is
    /// never rebuilt or updated later.
    /// </summary>
    public class XDocTree
    {
        #region Attributes

        /// <summary>
        /// The document that every Create method reads. It is set before BuildTree runs, so those
        /// methods depend on it being assigned first in the constructor.
        /// </summary>
        private readonly CscXDocument _cscXDocument;
        /// <summary>
        /// Root node of the built tree. It is assigned only as the last step of BuildTree, after
        /// every section has been attached.
        /// </summary>
        private XDocNode _tree;
        /// <summary>
        /// Guards the Tree getter. It is false while BuildTree runs and is set to true only after
        /// BuildTree returns.
        /// </summary>
        private readonly bool _isDone;

        #endregion

        #region Constructor

        /// <summary>
        /// The assignment order matters: the document must be stored before BuildTree reads it. Any
        /// exception thrown while building, for example from GetDataTypeValue on an unknown enum
        /// value, propagates out of the constructor, so no XDocTree is produced.
        /// </summary>
        public XDocTree(CscXDocument oXDocument)
        {
            _isDone = false;
            _cscXDocument = oXDocument;
            BuildTree();
            _isDone = true;
        }

        #endregion

        #region Getter/Setter

        public XDocNode Tree
        {
            get
            {
                // Returns null while construction has not finished. Once the constructor
                // completes, this returns the root built by BuildTree.
                if (!_isDone)
                    return null;
                return _tree;
            }
        }
        #endregion 

        #region Worker Methods

        /// <summary>
        /// Assembles the root and its seven sections in a fixed display order: CDoc,
        /// Representations, Fields, Locators, Annotations, XValues and Nlp. Each section is built
        /// completely before it is added, so the root gets its children only after their subtrees
        /// are populated.
        /// </summary>
        private void BuildTree()
        {
            // Only the file name part of the document path is used as the root label, so the
            // directory is dropped.
            string fileName = Path.GetFileName(_cscXDocument.FileName);
            var root = new XDocNode(fileName, _cscXDocument, Highlighting.No) {ScriptString = "pXDoc"};
            XDocNode CDocNode = CreateCDocNode();
            root.Nodes.Add(CDocNode);
            XDocNode representationNode = CreateRepresentationsNode();
            root.Nodes.Add(representationNode);
            XDocNode fieldsNode = CreateFieldsNode();
            // CreateFieldsNode already creates this node with Childs highlighting. The explicit
            // assignment keeps the mode set here even if that constructor argument changes.
            fieldsNode.HighlightType = Highlighting.Childs;
            root.Nodes.Add(fieldsNode);
            XDocNode locatorsNode = CreateLocatorsNode();
            // CreateLocatorsNode builds its node with Highlighting.No, so this line switches the
            // Locators section to Childs.
            locatorsNode.HighlightType = Highlighting.Childs;
            root.Nodes.Add(locatorsNode);
            XDocNode annotationNode = CreateAnnotaionsNode();
            // The annotations section itself does not highlight, but its child annotation nodes
            // carry Page highlighting of their own.
            annotationNode.HighlightType = Highlighting.No;
            root.Nodes.Add(annotationNode);
            XDocNode xValuesNode = CreateXValuesNode();
            root.Nodes.Add(xValuesNode);
            XDocNode entitiesNode = CreateNlpNode();
            root.Nodes.Add(entitiesNode);
            // Only the root is expanded, so the tree first shows the seven section nodes
            // collapsed.
            root.Expand();
            _tree = root;
        }

        /// <summary>
        /// Builds the CDoc section with two children, Pages and SourceFiles. Each label shows its
        /// item count, for example "Pages (3)".
        /// </summary>
        private XDocNode CreateCDocNode()
        {
            int pageCount = _cscXDocument.CDoc.Pages.Count;
            int sourceFileCount = _cscXDocument.CDoc.SourceFiles.Count;
            var CDocNode = new XDocNode("CDoc", _cscXDocument.CDoc, Highlighting.No) { ScriptString = "CDoc" };
            // Counts are read once before the loops, so the labels and the loop bounds use the
            // same values.
            var pagesNode = new XDocNode(string.Format("Pages ({0})", pageCount), _cscXDocument.CDoc.Pages, Highlighting.No) { ScriptString = "Pages" };
            for (int indexPage = 0; indexPage < pageCount; indexPage++)
            {
                // GetNodeByCDocPage sets ScriptString to "Page", and the assignment two lines
                // below replaces it with an indexed form, for example Pages(2) for the third page.
                CscCDocPage oPage = _cscXDocument.CDoc.Pages.get_ItemByIndex(indexPage);
                var CDocPage = GetNodeByCDocPage(oPage, indexPage);
                CDocPage.ScriptString = "Pages(" + indexPage + ")";
                pagesNode.Nodes.Add(CDocPage);
            }
            var sourceFilesNode = new XDocNode(string.Format("SourceFiles ({0})", sourceFileCount), _cscXDocument.CDoc.SourceFiles, Highlighting.No) { ScriptString = "SourceFiles" };
            for (int indexSourceFile = 0; indexSourceFile < sourceFileCount; indexSourceFile++)
            {
                // FileInfo.Name keeps only the file name of the source file path. The same item is
                // then fetched again by index and stored as the node's object.
                string sourceFileName = new FileInfo(_cscXDocument.CDoc.SourceFiles.get_ItemByIndex(indexSourceFile).FileName).Name;
                var sourceFile = new XDocNode("SourceFile " + indexSourceFile + ": " + sourceFileName, _cscXDocument.CDoc.SourceFiles.get_ItemByIndex(indexSourceFile), Highlighting.No) { ScriptString = "SourceFiles(" + indexSourceFile +")" };
                sourceFilesNode.Nodes.Add(sourceFile);
            }
            CDocNode.Nodes.Add(pagesNode);
            CDocNode.Nodes.Add(sourceFilesNode);
            return CDocNode;
        }


        /// <summary>
        /// Builds one child per representation. Each child's ScriptString addresses it by name, for
        /// example ItemByName("OCR"), and replaces the "Representation" value set inside
        /// GetNodeByRepresentation.
        /// </summary>
        private XDocNode CreateRepresentationsNode()
        {
            int representationCount = _cscXDocument.Representations.Count;
            var representationsNode = new XDocNode(string.Format("Representations ({0})", representationCount), _cscXDocument.Representations, Highlighting.No) { ScriptString = "Representations" };
            for (int indexRepresentation = 0; indexRepresentation < representationCount; indexRepresentation++)
            {
                CscXDocRepresentation oRepresentation = _cscXDocument.Representations.get_ItemByIndex(indexRepresentation);
                var representation = GetNodeByRepresentation(oRepresentation, indexRepresentation);
                string val = "ItemByName(\"" + oRepresentation.Name + "\")";
                representation.ScriptString = val;
                representationsNode.Nodes.Add(representation);
            }
            return representationsNode;
        }

        /// <summary>
        /// Builds the Fields section. A TrackedProperties child is added first, when it exists,
        /// followed by one node per field in collection order.
        /// </summary>
        private XDocNode CreateFieldsNode()
        {
            int fieldCount = _cscXDocument.Fields.Count;
            var fieldsNode = new XDocNode(string.Format("Fields ({0})", fieldCount), _cscXDocument.Fields, Highlighting.Childs) { ScriptString = "Fields" };
            // The TrackedProperties child is added only when the collection reference is not null.
            // When it is present it comes before all field nodes.
            if (_cscXDocument.Fields.TrackedProperties != null)
            {
                DictionaryPropertyGridAdapter properties = GetTrackedPropertiesAdapter(_cscXDocument.Fields.TrackedProperties);
                var trackedPropertiesNode = new XDocNode("TrackedProperties", properties, Highlighting.No) { ScriptString = "TrackedProperties" };
                fieldsNode.Nodes.Add(trackedPropertiesNode);
            }
            for (int indexField = 0; indexField < fieldCount; indexField++)
            {
                CscXDocField oField = _cscXDocument.Fields.get_ItemByIndex(indexField);
                // The false argument lets GetNodeByField add tracked property changes for regular
                // fields. GetNodeByField sets ScriptString to "Fields", and the next lines replace
                // it with ItemByName and the field's name.
                var field = GetNodeByField(oField, false);
                string val = "ItemByName(\"" + oField.Name + "\")";
                field.ScriptString = val;
                fieldsNode.Nodes.Add(field);
            }
            return fieldsNode;
        }

        /// <summary>
        /// Wraps the tracked-property dictionary in an adapter. The cast works because
        /// Dictionary&lt;string, string&gt; also implements the non-generic IDictionary.
        /// </summary>
        private static DictionaryPropertyGridAdapter GetTrackedPropertiesAdapter(CscXDocFieldTrackedProperties trackedProperties)
        {
            return new DictionaryPropertyGridAdapter((IDictionary)GetTrackedProperties(trackedProperties));
        }

        /// <summary>
        /// Maps each tracked property name to a text form of its data type. Dictionary.Add throws
        /// ArgumentException if two properties share a name, and that exception ends tree
        /// construction.
        /// </summary>
        private static IDictionary<string, string> GetTrackedProperties(CscXDocFieldTrackedProperties trackedProperties)
        {
            var properties = new Dictionary<string, string>();
            for (int index = 0; index < trackedProperties.Count; index++)
            {
                CscXDocTrackedProperty propertyValue = trackedProperties[index];
                properties.Add(propertyValue.Name, GetDataTypeValue(propertyValue.DataType));
            }
            return properties;
        }

        /// <summary>
        /// Only four data types are accepted. For them the result is the enum name followed by its
        /// numeric value in parentheses, produced by Convert.ToInt16 on the enum value.
        /// </summary>
        private static string GetDataTypeValue(CscXDocPropertyDataType propertyDataType)
        {
            switch (propertyDataType)
            {
                case CscXDocPropertyDataType.cscXDocPropertyDataTypeRef:
                case CscXDocPropertyDataType.cscXDocPropertyDataTypeString:
                case CscXDocPropertyDataType.cscXDocPropertyDataTypeInt:
                case CscXDocPropertyDataType.cscXDocPropertyDataTypeBool:
                    return string.Format("{0} ({1})", propertyDataType, Convert.ToInt16(propertyDataType));
                default:
                    // Any other enum value, including one outside the declared members, throws
                    // here. The exception escapes through BuildTree and the constructor.
                    throw new ArgumentOutOfRangeException("propertyDataType", propertyDataType, null);
            }
        }

        /// <summary>
        /// Locators are CscXDocField items and reuse GetNodeByField. Passing true skips the
        /// TrackedPropertyChanges subtree for them.
        /// </summary>
        private XDocNode CreateLocatorsNode()
        {
            int locatorCount = _cscXDocument.Locators.Count;
            var locatorsNode = new XDocNode(string.Format("Locators ({0})", locatorCount), _cscXDocument.Locators, Highlighting.No) { ScriptString = "Locators" };
            for (int indexLocator = 0; indexLocator < locatorCount; indexLocator++)
            {
                CscXDocField oLocatorField = _cscXDocument.Locators.get_ItemByIndex(indexLocator);
                var locatorNode = GetNodeByField(oLocatorField, true);
                string val = "ItemByName(\"" + oLocatorField.Name + "\")";
                locatorNode.ScriptString = val;
                locatorsNode.Nodes.Add(locatorNode);
            }
            return locatorsNode;
        }

        /// <summary>
        /// Each XValue becomes a leaf node labelled "Key: Value", with the value also shown as the
        /// tooltip. Its ScriptString addresses the item by its key.
        /// </summary>
        private XDocNode CreateXValuesNode()
        {
            int xValueCount = _cscXDocument.XValues.Count;
            var xValuesNode = new XDocNode(string.Format("XValues ({0})", xValueCount), _cscXDocument.XValues, Highlighting.No) { ScriptString = "XValues" };
            for (int indexXValue = 0; indexXValue < xValueCount; indexXValue++)
            {
                CscXValue xValue = _cscXDocument.XValues.get_ItemByIndex(indexXValue);
                var xValueNode = new XDocNode(xValue.Key + ": " + xValue.Value, xValue, Highlighting.No)
                                     {
                                         ScriptString = "ItemByName(\"" + xValue.Key + "\")",
                                         ToolTipText = xValue.Value
                                     };
                xValuesNode.Nodes.Add(xValueNode);
            }
            return xValuesNode;
        }

        /// <summary>
        /// Each annotation becomes a leaf node labelled by its position, for example "Annotation
        /// 0". Its ScriptString uses ItemByIndex with that same position.
        /// </summary>
        private XDocNode CreateAnnotaionsNode()
        {
            int annotationCount = _cscXDocument.Annotations.Count;
            var annotationsNode = new XDocNode(string.Format("Annotations ({0})", annotationCount), _cscXDocument.Annotations, Highlighting.No) { ScriptString = "Annotations" };
            for (int indexAnnotation = 0; indexAnnotation < annotationCount; indexAnnotation++)
            {
                CscXDocAnnotation oAnnotation = _cscXDocument.Annotations.get_ItemByIndex(indexAnnotation);
                // The node holds a DummyAnnotation copy of six annotation properties rather than
                // the CscXDocAnnotation itself.
                DummyAnnotation dummy = GetDummy(oAnnotation);
                var annotation = new XDocNode("Annotation " + indexAnnotation, dummy, Highlighting.Page)
                                     {
                                         ScriptString = "ItemByIndex(" + indexAnnotation + ")",
                                         ToolTipText = oAnnotation.Text
                                     };
                // Page highlighting gets only the annotation's page index, not its Left and Top
                // position.
                annotation.AddHighlightingSet(new HighlightInfo(oAnnotation.PageIndex));
                annotationsNode.Nodes.Add(annotation);
            }
            return annotationsNode;
        }

        /// <summary>
        /// Builds Nlp with a single NamedEntities child. Entities are read with the indexer rather
        /// than get_ItemByIndex.
        /// </summary>
        private XDocNode CreateNlpNode()
        {
            int entityCount = _cscXDocument.Nlp.NamedEntities.Count;
            var nlpNode = new XDocNode("Nlp", _cscXDocument.Nlp, Highlighting.No) { ScriptString = "Nlp" };
            var namedEntitiesNode = new XDocNode(string.Format("NamedEntities ({0})", entityCount), _cscXDocument.Nlp.NamedEntities, Highlighting.Childs) { ScriptString = "NamedEntities" };
            for (int indexEntity = 0; indexEntity < entityCount; indexEntity++)
            {
                CscXDocNamedEntity oNamedEntity = _cscXDocument.Nlp.NamedEntities[indexEntity];
                var namedEntityNode = GetNodeByNlpEntity(oNamedEntity, indexEntity);
                // Replaces the "Entity" value set in GetNodeByNlpEntity with Item and the entity's
                // position, for example Item(4).
                namedEntityNode.ScriptString = String.Format("Item({0})", indexEntity);
                namedEntitiesNode.Nodes.Add(namedEntityNode);
            }
            nlpNode.Nodes.Add(namedEntitiesNode);
            return nlpNode;
        }

        /// <summary>
        /// The loop index serves as both the label number and the page index to highlight, so CDoc
        /// page n highlights document page n.
        /// </summary>
        private static XDocNode GetNodeByCDocPage(CscCDocPage page, int index)
        {
            var pageNode = new XDocNode("Page " + index, page, Highlighting.Page) { ScriptString = "Page" };
            pageNode.AddHighlightingSet(new HighlightInfo(index));
            return pageNode;
        }

        /// <summary>
        /// Builds six collection nodes under a representation. They are attached in the order
        /// Pages, TextLines, Blocks, Boxes, Barcodes, Words, which differs from the order in which
        /// they are created. Every collection except Pages uses Childs highlighting.
        /// </summary>
        private static XDocNode GetNodeByRepresentation(CscXDocRepresentation representation, int index)
        {
            var representationNode = new XDocNode("Representation " + index + ": " + representation.Name, representation, Highlighting.No) { ScriptString = "Representation" };
            int pageCount = representation.Pages.Count;
            int textlineCount = representation.TextLines.Count;
            int wordCount = representation.Words.Count;
            int blockCount = representation.Blocks.Count;
            int boxCount = representation.Boxes.Count;
            int barcodeCount = representation.Barcodes.Count;
            var pagesNode = new XDocNode(string.Format("Pages ({0})", pageCount), representation.Pages, Highlighting.No) { ScriptString = "Pages" };
            var textlinesNode = new XDocNode(string.Format("TextLines ({0})", textlineCount), representation.TextLines, Highlighting.Childs) { ScriptString = "TextLines" };
            var wordsNode = new XDocNode(string.Format("Words ({0})", wordCount), representation.Words, Highlighting.Childs) { ScriptString = "Words" };
            var blocksNode = new XDocNode(string.Format("Blocks ({0})", blockCount), representation.Blocks, Highlighting.Childs) { ScriptString = "Blocks" };
            var boxesNode = new XDocNode(string.Format("Boxes ({0})", boxCount), representation.Boxes, Highlighting.Childs) { ScriptString = "Boxes" };
            var barcodesNode = new XDocNode(string.Format("Barcodes ({0})", barcodeCount), representation.Barcodes, Highlighting.Childs) { ScriptString = "Barcodes" };

            // Textlines, blocks, boxes, barcodes and words are added here as well as under each
            // page. The same objects therefore show up twice: once for the whole representation
            // and once per page.
            for (int indexPage = 0; indexPage < pageCount; indexPage++)
            {
                CscXDocPage oPage = representation.Pages.get_ItemByIndex(indexPage);
                var page = GetNodeByPage(oPage, indexPage);
                pagesNode.Nodes.Add(page);
            }

            for (int indexTextline = 0; indexTextline < textlineCount; indexTextline++)
            {
                var oTextline = representation.TextLines.get_ItemByIndex(indexTextline);
                var textline = GetNodeByTextLine(oTextline, indexTextline);
                textlinesNode.Nodes.Add(textline);
            }

            for (int indexBlock = 0; indexBlock < blockCount; indexBlock++)
            {
                var oBlock = representation.Blocks.get_ItemByIndex(indexBlock);
                var block = GetNodeByBlock(oBlock, indexBlock);
                blocksNode.Nodes.Add(block);
            }

            for (int indexBox = 0; indexBox < boxCount; indexBox++)
            {
                var oBox = representation.Boxes.get_ItemByIndex(indexBox);
                var box = GetNodeByBox(oBox, indexBox);
                boxesNode.Nodes.Add(box);
            }

            for (int indexBarcode = 0; indexBarcode < barcodeCount; indexBarcode++)
            {
                var oBarcode = representation.Barcodes.get_ItemByIndex(indexBarcode);
                XDocNode barcode = GetNodeByBarcode(oBarcode, indexBarcode);
                barcodesNode.Nodes.Add(barcode);
            }

            for (int indexWord = 0; indexWord < wordCount; indexWord++)
            {
                var oWord = representation.Words.get_ItemByIndex(indexWord);
                var word = GetNodeByWord(oWord, indexWord);
                wordsNode.Nodes.Add(word);
            }
            // The attach order decides the order the user sees. Moving these lines reorders the
            // children without affecting how they are built.
            representationNode.Nodes.Add(pagesNode);
            representationNode.Nodes.Add(textlinesNode);
            representationNode.Nodes.Add(blocksNode);
            representationNode.Nodes.Add(boxesNode);
            representationNode.Nodes.Add(barcodesNode);
            representationNode.Nodes.Add(wordsNode);
            return representationNode;
        }

        /// <summary>
        /// Builds a page node and five collection nodes scoped to that page. The label and
        /// ScriptString use the position within the representation, while highlighting uses
        /// page.IndexOnDocument.
        /// </summary>
        private static XDocNode GetNodeByPage(CscXDocPage page, int index)
        {
            int textlineCount = page.TextLines.Count;
            int wordCount = page.Words.Count;
            int blockCount = page.Blocks.Count;
            int boxCount = page.Boxes.Count;
            int barcodeCount = page.Barcodes.Count;
            var pageNode = new XDocNode("Page " + index, page, Highlighting.Page) { ScriptString = "Pages(" + index + ")" };
            // IndexOnDocument, not the loop index, chooses the page to show. If they differ, for
            // example a page listed at position 0 that is document page 3, "Page 0" highlights
            // page 3.
            pageNode.AddHighlightingSet(new HighlightInfo(page.IndexOnDocument));
            var textlinesNode = new XDocNode(string.Format("TextLines ({0})", textlineCount), page.TextLines, Highlighting.Childs) { ScriptString = "TextLines" };
            var wordsNode = new XDocNode(string.Format("Words ({0})", wordCount), page.Words, Highlighting.Childs) { ScriptString = "Words" };
            var blocksNode = new XDocNode(string.Format("Blocks ({0})", blockCount), page.Blocks, Highlighting.Childs) { ScriptString = "Blocks" };
            var boxesNode = new XDocNode(string.Format("Boxes ({0})", boxCount), page.Boxes, Highlighting.Childs) { ScriptString = "Boxes" };
            var barcodesNode = new XDocNode(string.Format("Barcodes ({0})", barcodeCount), page.Barcodes, Highlighting.Childs) { ScriptString = "Barcodes" };
            // Each collection node also gets the page index, in addition to the Childs
            // highlighting of its members.
            textlinesNode.AddHighlightingSet(new HighlightInfo(page.IndexOnDocument));
            wordsNode.AddHighlightingSet(new HighlightInfo(page.IndexOnDocument));
            blocksNode.AddHighlightingSet(new HighlightInfo(page.IndexOnDocument));
            boxesNode.AddHighlightingSet(new HighlightInfo(page.IndexOnDocument));
            barcodesNode.AddHighlightingSet(new HighlightInfo(page.IndexOnDocument));
            for (int indexTextline = 0; indexTextline < textlineCount; indexTextline++)
            {
                var oTextline = page.TextLines.get_ItemByIndex(indexTextline);
                var textline = GetNodeByTextLine(oTextline, indexTextline);
                textlinesNode.Nodes.Add(textline);
            }

            for (int indexBlock = 0; indexBlock < blockCount; indexBlock++)
            {
                var oBlock = page.Blocks.get_ItemByIndex(indexBlock);
                var block = GetNodeByBlock(oBlock, indexBlock);
                blocksNode.Nodes.Add(block);
            }

            for (int indexBox = 0; indexBox < boxCount; indexBox++)
            {
                var oBox = page.Boxes.get_ItemByIndex(indexBox);
                var box = GetNodeByBox(oBox, indexBox);
                boxesNode.Nodes.Add(box);
            }

            for (int indexBarcode = 0; indexBarcode < barcodeCount; indexBarcode++)
            {
                var oBarcode = page.Barcodes.get_ItemByIndex(indexBarcode);
                XDocNode barcode = GetNodeByBarcode(oBarcode, indexBarcode);
                barcodesNode.Nodes.Add(barcode);
            }

            for (int indexWord = 0; indexWord < wordCount; indexWord++)
            {
                var oWord = page.Words.get_ItemByIndex(indexWord);
                var word = GetNodeByWord(oWord, indexWord);
                wordsNode.Nodes.Add(word);
            }
            pageNode.Nodes.Add(textlinesNode);
            pageNode.Nodes.Add(blocksNode);
            pageNode.Nodes.Add(boxesNode);
            pageNode.Nodes.Add(barcodesNode);
            pageNode.Nodes.Add(wordsNode);
            return pageNode;
        }

        /// <summary>
        /// The label numbers the line by its document-wide index, while ScriptString uses its index
        /// in the current collection. For example, the first line of a later page can appear as
        /// "TextLine 57" with TextLines(0).
        /// </summary>
        private static XDocNode GetNodeByTextLine(CscXDocTextLine textline, int index)
        {
            // Each line gets one rectangle region from its own bounds and page, with its text
            // passed as the region text.
            var textlineNode = new XDocNode("TextLine " + textline.IndexOnDocument, textline, Highlighting.Rectangle) { ScriptString = "TextLines(" + index + ")", ToolTipText = textline.Text };
            var highlightInfo = new HighlightInfo(textline.Left, textline.Top, textline.Width, textline.Height, textline.Text, textline.PageIndex);
            textlineNode.AddHighlightingSet(highlightInfo);
            // Unlike the collection nodes built elsewhere, this Words child has no count in its
            // label. It is added before its words are filled in.
            var wordsNode = new XDocNode("Words", textline.Words, Highlighting.Childs) { ScriptString = "Words" };
            textlineNode.Nodes.Add(wordsNode);
            for (int indexWord = 0; indexWord < textline.Words.Count; indexWord++)
            {
                var oWord = textline.Words.get_ItemByIndex(indexWord);
                var word = GetNodeByWord(oWord, indexWord);
                wordsNode.Nodes.Add(word);
            }
            return textlineNode;
        }

        /// <summary>
        /// Mirrors GetNodeByTextLine for blocks: a document-wide index in the label, the local
        /// index in ScriptString, one rectangle, and a Words child.
        /// </summary>
        private static XDocNode GetNodeByBlock(CscXDocBlock oBlock, int index)
        {
            var blockNode = new XDocNode("Block " + oBlock.IndexOnDocument, oBlock, Highlighting.Rectangle) { ScriptString = "Blocks(" + index + ")", ToolTipText = oBlock.Text };
            var highlightInfo = new HighlightInfo(oBlock.Left, oBlock.Top, oBlock.Width, oBlock.Height, oBlock.Text, oBlock.PageIndex);
            blockNode.AddHighlightingSet(highlightInfo);
            var wordsNode = new XDocNode("Words", oBlock.Words, Highlighting.Childs);
            blockNode.Nodes.Add(wordsNode);
            for (int indexWord = 0; indexWord < oBlock.Words.Count; indexWord++)
            {
                var oWord = oBlock.Words.get_ItemByIndex(indexWord);
                var word = GetNodeByWord(oWord, indexWord);
                wordsNode.Nodes.Add(word);
            }
            return blockNode;
        }

        /// <summary>
        /// A box has no text of its own, so the tooltip and the region text come from LongTag
        /// instead.
        /// </summary>
        private static XDocNode GetNodeByBox(CscXDocBox oBox, int index)
        {
            var boxNode = new XDocNode("Box " + oBox.IndexOnDocument, oBox, Highlighting.Rectangle) { ScriptString = "Boxes(" + index + ")", ToolTipText = "LongTag=" + oBox.LongTag };

            var highlightInfo = new HighlightInfo(oBox.Left, oBox.Top, oBox.Width, oBox.Height, oBox.LongTag.ToString(), oBox.PageIndex);
            boxNode.AddHighlightingSet(highlightInfo);
            return boxNode;
        }

        /// <summary>
        /// A barcode is a leaf node with one rectangle region and its decoded text as the tooltip.
        /// </summary>
        private static XDocNode GetNodeByBarcode(CscXDocBarcode oBarcode, int index)
        {
            var barcodeNode = new XDocNode("Barcode " + oBarcode.IndexOnDocument, oBarcode, Highlighting.Rectangle) { ScriptString = "Barcodes(" + index + ")", ToolTipText = oBarcode.Text };

            var highlightInfo = new HighlightInfo(oBarcode.Left, oBarcode.Top, oBarcode.Width, oBarcode.Height, oBarcode.Text, oBarcode.PageIndex);
            barcodeNode.AddHighlightingSet(highlightInfo);
            return barcodeNode;
        }

        /// <summary>
        /// Unlike lines and blocks, a word's label uses the local index, followed by the word's
        /// text.
        /// </summary>
        private static XDocNode GetNodeByWord(CscXDocWord word, int index)
        {
            var wordNode = new XDocNode("Word " + index + ": " + word.Text, word, Highlighting.Rectangle) { ScriptString = "Words(" + index + ")", ToolTipText = word.Text };

            var highlightInfo = new HighlightInfo(word.Left, word.Top, word.Width, word.Height, word.Text, word.PageIndex);
            wordNode.AddHighlightingSet(highlightInfo);
            return wordNode;
        }

        /// <summary>
        /// Builds a field subtree. An Alternatives child is always added, even when empty.
        /// SubFields, Table, Chars and TrackedPropertyChanges are added only when their conditions
        /// hold. Callers replace the "Fields" ScriptString set here.
        /// </summary>
        private static XDocNode GetNodeByField(CscXDocField field, bool isLocatorField)
        {
            var alternativesCount = field.Alternatives.Count;
            var fieldNode = new XDocNode(field.Name + ": " + field.Text, field, Highlighting.Rectangle) { ScriptString = "Fields" };
            var highlightInfo = new HighlightInfo(field.Left, field.Top, field.Width, field.Height, field.Text, field.PageIndex);
            fieldNode.AddHighlightingSet(highlightInfo);
            var alternativesNode = new XDocNode("Alternatives (" + alternativesCount + ")", field.Alternatives, Highlighting.Childs) { ScriptString = "Alternatives" };
            // The Alternatives node is created before this check, so a field with no alternatives
            // still shows "Alternatives (0)".
            if (alternativesCount > 0)
            {
                for (int indexAlternative = 0; indexAlternative < alternativesCount; indexAlternative++)
                {
                    CscXDocFieldAlternative oAlternative = field.Alternatives.get_ItemByIndex(indexAlternative);
                    var alternative = GetNodeByAlternative(oAlternative, indexAlternative);
                    alternative.ScriptString = "Alternatives(" + indexAlternative + ")";
                    alternativesNode.Nodes.Add(alternative);
                }
            }
            fieldNode.Nodes.Add(alternativesNode);

            int subFieldsCount = field.SubFields.Count;
            // SubFields appear only when at least one exists. Each subfield is highlighted with
            // its own bounds and page.
            if (subFieldsCount > 0)
            {
                var subFieldsNode = new XDocNode("SubFields " + subFieldsCount, field.SubFields, Highlighting.No) { ScriptString = "SubFields" };
                for (int indexSubField = 0; indexSubField < subFieldsCount; indexSubField++)
                {
                    CscXDocSubField oSubField = field.SubFields.get_ItemByIndex(indexSubField);

                    var subField = new XDocNode("SubField (" + indexSubField + "): " + oSubField.Name, oSubField, Highlighting.Rectangle);
                    var subFieldHighLight = new HighlightInfo(oSubField.Left, oSubField.Top, oSubField.Width
                        , oSubField.Height, oSubField.Text, oSubField.PageIndex);
                    subField.AddHighlightingSet(subFieldHighLight);
                    subField.ScriptString = "SubFields(" + indexSubField + ")";
                    subFieldsNode.Nodes.Add(subField);

                }
                fieldNode.Nodes.Add(subFieldsNode);
            }

            //Table:
            var rowsCount = field.Table.Rows.Count;
            var columnsCount = field.Table.Columns.Count;
            // A table is shown only when it has both rows and columns. For example, a table with 3
            // rows and 0 columns is skipped.
            if (rowsCount > 0 && columnsCount > 0)
            {
                XDocNode tableNode = GetNodeByTable(field.Table);
                fieldNode.Nodes.Add(tableNode);
            }

            // Chars is checked for null before Count is read, so a field without a character
            // collection adds no Chars node.
            if (field.Chars != null && field.Chars.Count > 0)
            {
                var charsNode = new XDocNode("Chars", field.Chars, Highlighting.No) { ScriptString = "Chars" };
                for (int indexChar = 0; indexChar < field.Chars.Count; indexChar++)
                {
                    CscXDocChar oChar = field.Chars[indexChar];

                    var charNode = new XDocNode("Chars(" + indexChar + "): " + oChar.Text, oChar, Highlighting.Rectangle);
                    // Character Left and Top are added to the field's Left and Top, so they are
                    // treated as offsets inside the field. For example, a field at Left 100 with a
                    // character at Left 5 highlights at 105. Width and height are used unchanged,
                    // and the field's page index is used.
                    var charHighlight = new HighlightInfo(field.Left + oChar.Left, field.Top + oChar.Top, oChar.Width
                        , oChar.Height, oChar.Text, field.PageIndex);
                    charNode.AddHighlightingSet(charHighlight);
                    charNode.ScriptString = "Chars(" + indexChar + ")";
                    charsNode.Nodes.Add(charNode);
                }
                fieldNode.Nodes.Add(charsNode);
            }

            //TrackedPropertyChanges
            if (!isLocatorField && field.TrackedPropertyChanges != null)
            {
                // Runs only for non-locator fields whose TrackedPropertyChanges is not null. Each
                // change set gets its own node, labelled by its Scope and shown through a
                // dictionary adapter.
                int changesCount = field.TrackedPropertyChanges.Count;
                var changesNode = new XDocNode("TrackedPropertyChanges (" + changesCount + ")", field.TrackedPropertyChanges, Highlighting.No) { ScriptString = "TrackedPropertyChanges" };
                for (var index = 0; index < changesCount; index++)
                {
                    var propertyChanges = field.TrackedPropertyChanges[index];
                    var propertyChangesAdapter = GetPropertyChangesAdapter(propertyChanges);
                    var changesSource = new XDocNode(propertyChanges.Scope, propertyChangesAdapter, Highlighting.No)
                    {
                        ScriptString = "TrackedPropertyChanges(" + index + ")"
                    };
                    changesNode.Nodes.Add(changesSource);
                }
                fieldNode.Nodes.Add(changesNode);
            }


            return fieldNode;
        }

        /// <summary>
        /// Adds the individual changes first and then three fixed keys. If a change is itself named
        /// "Class", "(Scope)" or "(Source)", the matching Add throws ArgumentException.
        /// </summary>
        private static DictionaryPropertyGridAdapter GetPropertyChangesAdapter(CscXDocPropertyChanges propertyChanges)
        {
            var propertyChangesDictionary = GetPropertyChanges(propertyChanges);
            // The parentheses in "(Scope)" and "(Source)" give those keys names that differ from
            // the plain "Class" key.
            propertyChangesDictionary.Add("Class", propertyChanges.Class);
            propertyChangesDictionary.Add("(Scope)", propertyChanges.Scope);
            propertyChangesDictionary.Add("(Source)", GetChangesSourceValue(propertyChanges.Source));
            return new DictionaryPropertyGridAdapter((IDictionary)propertyChangesDictionary);
        }

        /// <summary>
        /// Works like GetDataTypeValue: three known sources become the name followed by its numeric
        /// value in parentheses, and any other value throws ArgumentOutOfRangeException.
        /// </summary>
        private static string GetChangesSourceValue(CscXDocPropertyChangesSource changesSource)
        {
            switch (changesSource)
            {
                case CscXDocPropertyChangesSource.cscXDocPropertyChangesSourceScript:
                case CscXDocPropertyChangesSource.cscXDocPropertyChangesSourceValidation:
                case CscXDocPropertyChangesSource.cscXDocPropertyChangesSourceRepair:
                    return string.Format("{0} ({1})", changesSource, Convert.ToInt16(changesSource));
                default:
                    throw new ArgumentOutOfRangeException("PropertyChangesSource", changesSource, null);
            }

        }

        /// <summary>
        /// Copies each change's Name and Value into a dictionary in collection order. A repeated
        /// name throws ArgumentException from Dictionary.Add.
        /// </summary>
        private static IDictionary<string, string> GetPropertyChanges(CscXDocPropertyChanges propertyChanges)
        {
            var changes = new Dictionary<string, string>();
            for (int i = 0; i < propertyChanges.Count; i++)
            {
                CscXDocPropertyChange propertyChange = propertyChanges[i];
                changes.Add(propertyChange.Name, propertyChange.Value);
            }
            return changes;
        }

        /// <summary>
        /// An alternative has two shapes. With subfields, the node has no highlight of its own and
        /// holds one highlighted child per subfield. Without subfields, the node shows its text and
        /// highlights its own rectangle.
        /// </summary>
        private static XDocNode GetNodeByAlternative(CscXDocFieldAlternative alternative, int index)
        {
            XDocNode alternativeNode;
            var subFieldCount = alternative.SubFields.Count;

            // The subfield children are added directly under the alternative node, without a
            // SubFields grouping node like the one in GetNodeByField.
            if (subFieldCount > 0)
            {
                alternativeNode = new XDocNode("Alternative " + index, alternative, Highlighting.No);
                for (var indexSubField = 0; indexSubField < subFieldCount; indexSubField++)
                {
                    CscXDocSubField oSubField = alternative.SubFields.get_ItemByIndex(indexSubField);
                    var subField = new XDocNode("SubField (" + indexSubField + "): " + oSubField.Name, oSubField, Highlighting.Rectangle);
                    var highlightInfo = new HighlightInfo(oSubField.Left, oSubField.Top, oSubField.Width
                        , oSubField.Height, oSubField.Text, oSubField.PageIndex);
                    subField.AddHighlightingSet(highlightInfo);
                    subField.ScriptString = "SubFields(" + indexSubField + ")";
                    alternativeNode.Nodes.Add(subField);
                }
            }
            else
            {
                // Only in this branch does the label include the alternative's text.
                alternativeNode = new XDocNode("Alternative " + index + ": " + alternative.Text, alternative, Highlighting.Rectangle);
                var highlightInfo = new HighlightInfo(alternative.Left, alternative.Top, alternative.Width, alternative.Height, alternative.Text, alternative.PageIndex);
                alternativeNode.AddHighlightingSet(highlightInfo);
            }

            var rowCount = alternative.Table.Rows.Count;
            var colCount = alternative.Table.Columns.Count;
            // A table is attached in either shape, as long as it has both rows and columns.
            if (rowCount > 0 && colCount > 0)
            {
                XDocNode tableNode = GetNodeByTable(alternative.Table);
                alternativeNode.Nodes.Add(tableNode);
            }
            return alternativeNode;
        }

        /// <summary>
        /// Builds a table node with Rows and Columns children. A table can span several pages, so
        /// the table and each column get one highlight region per page from StartPage to EndPage.
        /// </summary>
        private static XDocNode GetNodeByTable(CscXDocTable table)
        {
            int rowCount = table.Rows.Count;
            int colCount = table.Columns.Count;
            var tableNode = new XDocNode("Table", table, Highlighting.Rectangle) { ScriptString = "Table" };

            // Inclusive page span. For example, StartPage 2 and EndPage 3 gives 3 + 1 - 2 = 2
            // pages, indices 2 and 3. If EndPage is below StartPage, the count is zero or less and
            // no regions are added.
            int pageCount = table.EndPage + 1 - table.StartPage; //get the page(s) index

            for (int index = 0; index < pageCount; index++)
            {
                int pageIdx = table.StartPage + index;
                // Page bounds come from indexed getters that take the absolute page index, not the
                // loop offset. The region text is empty.
                var pageHighlight = new HighlightInfo(table.get_Left(pageIdx), table.get_Top(pageIdx), table.get_Width(pageIdx), table.get_Height(pageIdx)
                    , string.Empty, pageIdx);
                tableNode.AddHighlightingSet(pageHighlight);
            }
            tableNode.ScriptString = "Table";

            var rowsNode = new XDocNode("Rows (" + rowCount + ")", table.Rows, Highlighting.Childs) { ScriptString = "Rows" };
            var columnsNode = new XDocNode("Columns (" + colCount + ")", table.Columns, Highlighting.Childs) { ScriptString = "Columns" };

            for (int indexRow = 0; indexRow < rowCount; indexRow++)
            {
                CscXDocTableRow oRow = table.Rows.get_ItemByIndex(indexRow);
                var row = GetNodeByTableRow(oRow, indexRow);
                row.ScriptString = "Rows(" + indexRow + ")";
                rowsNode.Nodes.Add(row);
            }

            // Each column gets the same per-page regions as the table, using the column's own
            // bounds and its name as the region text.
            for (int indexColumn = 0; indexColumn < colCount; indexColumn++)
            {
                CscXDocTableColumn oColumn = table.Columns.get_ItemByIndex(indexColumn);
                var column = new XDocNode("Column " + indexColumn + ": " + oColumn.Name, oColumn, Highlighting.Rectangle);
                for (int index = 0; index < pageCount; index++)
                {
                    var pageIdx = table.StartPage + index;
                    var columnLeft = oColumn.get_Left(pageIdx);
                    var columnTop = oColumn.get_Top(pageIdx);
                    var columnHeight = oColumn.get_Height(pageIdx);
                    var columnWidth = oColumn.get_Width(pageIdx);
                    var highlightInfo = new HighlightInfo(columnLeft, columnTop, columnWidth, columnHeight, oColumn.Name, pageIdx);
                    column.AddHighlightingSet(highlightInfo);
                }
                column.ScriptString = "Columns(" + indexColumn + ")";
                columnsNode.Nodes.Add(column);
            }

            tableNode.Nodes.Add(rowsNode);
            tableNode.Nodes.Add(columnsNode);

            return tableNode;
        }

        /// <summary>
        /// Builds a row node with one highlight region per page the row covers, then a Cells child
        /// holding each cell. Callers replace the "Row" ScriptString with Rows and the row's index.
        /// </summary>
        private static XDocNode GetNodeByTableRow(CscXDocTableRow row, int index)
        {
            var cellsCount = row.Cells.Count;
            var rowNode = new XDocNode("Row " + index, row, Highlighting.Rectangle) { ScriptString = "Row" };
            // Same inclusive span as in GetNodeByTable. A row on a single page, for example
            // StartPage 4 and EndPage 4, gives one region.
            var pageCount = row.EndPage + 1 - row.StartPage; //get the page(s) index

        	for (int i = 0; i < pageCount; i++) 
            {
        		int pageIdx = row.StartPage + i;
        	    var left = row.get_Left(pageIdx);
        	    var top = row.get_Top(pageIdx);
        	    var height = row.get_Height(pageIdx);
        	    var width = row.get_Width(pageIdx);
        		var pageHighlight = new HighlightInfo(left, top, width, height, string.Empty, pageIdx);
        		rowNode.AddHighlightingSet(pageHighlight);
        	}

            var cellsNode = new XDocNode("Cells " + cellsCount, row.Cells, Highlighting.Childs) { ScriptString = "Cells" };
            for (int indexCell = 0; indexCell < cellsCount; indexCell++)
            {
                CscXDocTableCell oCell = row.Cells.get_ItemByIndex(indexCell);
                var cell = GetNodeByTableCell(oCell);
                cell.ScriptString = "Cells(" + indexCell + ")";
                cellsNode.Nodes.Add(cell);
            }
            rowNode.Nodes.Add(cellsNode);
            return rowNode;
        }

        /// <summary>
        /// The label uses the cell's ColumnIndex rather than its position in the row. ScriptString
        /// is set by the caller, GetNodeByTableRow.
        /// </summary>
        private static XDocNode GetNodeByTableCell(CscXDocTableCell cell)
        {
            var node = new XDocNode("Cell " + cell.ColumnIndex, cell, Highlighting.Rectangle);
            var highlightInfo = new HighlightInfo(cell.Left, cell.Top, cell.Width, cell.Height, cell.Text, cell.PageIndex);
            node.AddHighlightingSet(highlightInfo);
            return node;
        }

        /// <summary>
        /// An entity has no region of its own, and its Childs highlighting relies on the Mentions
        /// node below it, which uses Childs too.
        /// </summary>
        private static XDocNode GetNodeByNlpEntity(CscXDocNamedEntity namedEntity, int index)
        {
            var mentionsCount = namedEntity.Mentions.Count;
            XDocNode entityNode = new XDocNode("Entity " + index + ": " + namedEntity.Text, namedEntity, Highlighting.Childs) { ScriptString = "Entity" };
            XDocNode mentionsNode = new XDocNode("Mentions (" + mentionsCount + ")", namedEntity.Mentions, Highlighting.Childs) { ScriptString = "Mentions" };
            for (int indexMention = 0; indexMention < mentionsCount; indexMention++)
            {
                CscXDocMention oMention = namedEntity.Mentions[indexMention];
                var mention = GetNodeByMention(oMention, indexMention);
                mentionsNode.Nodes.Add(mention);

            }
            entityNode.Nodes.Add(mentionsNode);
            return entityNode;
        }

        /// <summary>
        /// A mention highlights through its Words child. Each word has its own rectangle, and
        /// ScriptString uses the word's position within the mention.
        /// </summary>
        private static XDocNode GetNodeByMention(CscXDocMention mention, int index)
        {
            var wordsCount = mention.Words.Count;
            var mentionNode = new XDocNode("Mention " + index + ": " + mention.Text, mention, Highlighting.Childs) { ScriptString = "Mentions(" + index + ")" };
            XDocNode wordsNode = new XDocNode("Words (" + wordsCount + ")", mention.Words, Highlighting.Childs) { ScriptString = "Words" };
            for (int indexWord = 0; indexWord < wordsCount; indexWord++)
            {
                CscXDocWord oWord = mention.Words.get_ItemByIndex(indexWord);
                var word = GetNodeByWord(oWord, indexWord);
                wordsNode.Nodes.Add(word);
            }
            mentionNode.Nodes.Add(wordsNode);
            return mentionNode;
        }

        /// <summary>
        /// Copies six properties from the annotation into a new DummyAnnotation. The tree node
        /// keeps this copy, so later changes to the annotation are not reflected in it.
        /// </summary>
        private static DummyAnnotation GetDummy(CscXDocAnnotation a)
        {
            return new DummyAnnotation()
            {
                Author = a.Author,
                Left = a.Left,
                PageIndex = a.PageIndex,
                Text = a.Text,
                TimeStamp = a.TimeStamp,
                Top = a.Top
            };
        }

        #endregion
    }
}
