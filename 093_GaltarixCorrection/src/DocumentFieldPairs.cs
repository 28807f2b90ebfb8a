/*
 * A list of document/field pairs for correction; pairs added through the copying constructor or
 * this Add get this list as their Owner. Lookups scan the list linearly, comparing documents and
 * fields by reference or Equals. A document's correction state is derived from the flags of all
 * its pairs, and its dirty flag can be queried or set per document.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Image;

namespace Galtarix.Correction
{
    public class DocumentFieldPairs : List<DocumentFieldPair>
    {
        private List<MultiFieldValidation> _validations = new List<MultiFieldValidation>();
        public List<MultiFieldValidation> MultiFieldValidations { get { return _validations; } }

        /// <summary>
        /// Copies the pair references into a new list, so the passed list itself is not changed;
        /// the pair objects are shared, and their Owner now points here.
        /// </summary>
        public DocumentFieldPairs(List<DocumentFieldPair> copyfrom)
        {
            foreach(DocumentFieldPair dfp in copyfrom)
                dfp.Owner = this;
            //done to keep original not modified in case of batch abort
            AddRange(copyfrom);
        }

        public DocumentFieldPairs()
        { }

        /// <summary>
        /// Hides List.Add instead of overriding it, so adding through a
        /// List&lt;DocumentFieldPair&gt; reference does not set Owner.
        /// </summary>
        public void Add(DocumentFieldPair dfp)
        {
            dfp.Owner = this;
            base.Add(dfp);
        }

        public CscXDocument getFieldDocument(CscXDocField field) 
        {
            foreach (DocumentFieldPair dfp in this)
            {
                if(dfp.Field==field)
                    return dfp.Document;
            }
            return null;
        }

        /// <summary>
        /// A document counts as corrected unless one of its pairs that needs correction or was
        /// changed is still open, meaning it needs correction, is unchanged, unvalidated or failed
        /// validation, and is not forced. A document with no pairs returns true.
        /// </summary>
        public Boolean isDocumentCorrected(CscXDocument document)
        {
            foreach (DocumentFieldPair dfp in this)
            {
                if (dfp.Document == document)
                {
                    if (dfp.NeedsCorrection
                     || dfp.HasBeenChanged
                    )
                    {
                        if (       dfp.NeedsCorrection
                            || !dfp.HasBeenChanged
                            || !dfp.HasBeenValidated
                            || dfp.FailedValidation
                           )
                            if(!dfp.isForced)
                                return false;
                    }
                }
            }
            return true;
        }

        public List<CscXDocField> getDocumentFields(CscXDocument document)
        {
            List<CscXDocField> list = new List<CscXDocField>();
            foreach (DocumentFieldPair dfp in this)
            {
                if (dfp.Document == document)
                    list.Add(dfp.Field);
            }
            return list;
        }

        /// <summary>
        /// Filters by position through IndexOf, which returns the first matching element, so a pair
        /// present twice is judged by its first position.
        /// </summary>
        public List<DocumentFieldPair> getFieldsLesserThan(int index)
        {
            return this.FindAll(delegate(DocumentFieldPair i)
            {
                return this.IndexOf(i) < index;
            });
        }

        public List<DocumentFieldPair> getFieldsGreaterThan(int index)
        {
            return this.FindAll(delegate(DocumentFieldPair i)
            {
                return this.IndexOf(i) > index;
            });
        }

        public int NumberOfValidatedFields
        {
            get
            {
                return this.FindAll(delegate (DocumentFieldPair i) { return i.HasBeenValidated; }).Count;
            }
        }

        public int NumberOfChangedFields
        {
            get
            {
                return this.FindAll(delegate(DocumentFieldPair i) { return i.HasBeenChanged; }).Count;
            }
        }

        /// <summary>
        /// Dirty when any pair of the document is dirty or changed; setDocumentDirty changes only
        /// isDirty, so changed pairs keep the document dirty after clearing.
        /// </summary>
        public bool isDocumentDirty(CscXDocument xd)
        {
            return this.Count(dfp => dfp.Document.Equals(xd) && (dfp.isDirty || dfp.HasBeenChanged)) > 0;
        }

        public void setDocumentDirty(CscXDocument xd, bool dirty)
        {
            foreach (DocumentFieldPair dfp in this.Where(dfp=>dfp.Document.Equals(xd)))
            {
                dfp.isDirty = dirty;
            }
        }
    }
}
