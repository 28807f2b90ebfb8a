using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Galtarix.GALNEREL.Installer.CustomAction.MergeConfigNS
{
    /// <summary>
    /// Class to track differences between xml elements individually. This does not do any nested
    /// comparison of children. Only calulates the attribute difference between the separate elements
    /// 
    /// NOTE: If a nested child element differs, we will always show it in the LOG as a replacement
    /// because it's not clear what has actually changed in the old and new config.
    /// 
    /// Ex: 
    /// 
    ///     <root>
    ///         <child1>
    ///             <somechild1 att="hello"/>
    ///             <somechild2 att3="hello3"/>
    ///         </child1>
    ///     </root>
    ///     
    /// Has multiple nested children and counts as 1 diff attribute since we will report when adding
    /// the new "<child1>" element into the new config.
    /// </summary>
    public class ElementDiff
    {
        /// <summary>
        /// Three states: 
        ///     (1) No Diffs Found:
        ///         - (isDiff = false, attributesAdded empty, attributesRemoved empty, attributesChanged empty)
        ///     
        ///     (2) Same Attributes in both, but one or more attribute values are changed:
        ///         - (isDiff = true, attributesAdded empty, attributesRemoved empty, attributesChanged = not empty)
        ///     
        ///     (3) One or more attributes added or removed (and possibly one or more attributes changed):
        ///         - (isDiff = true, attributesAdded and/or attributesRemoved not empty, attributesChanged and/or empty)
        /// </summary>
        public bool IsDiff { get; protected internal set; }						// Whether there is any difference between the two elements
        /// <summary>
        /// ElemCompared is the element whose attributes are walked first, so Added means present
        /// here but absent from ElemComparedTo.
        /// </summary>
        public XElement ElemCompared { get; protected internal set; }				// The element we are comparing to ElemComparedTo
        public XElement ElemComparedTo { get; protected internal set; }			// The element we are comparing against this one
        /// <summary>
        /// These lists hold the XAttribute objects of whichever element owns them: Added and
        /// Changed come from ElemCompared, Removed from ElemComparedTo.
        /// </summary>
        public List<XAttribute> AttributesAdded { get; protected internal set; }	// Attributes added as compared to this element
        public List<XAttribute> AttributesRemoved { get; protected internal set; }	// Attributes removed as compared to this element
        public List<XAttribute> AttributesChanged { get; protected internal set; }	// Attributes changed as compared to this element
        /// <summary>
        /// Lower is closer. Each added or removed attribute adds 1, while a changed value adds
        /// 2^(length - position) * length, so a changed value always outweighs any count of added
        /// or removed attributes.
        /// </summary>
        public double AttributeDiffGap { get; protected internal set; }				// Value used to analyze how close (but not exact) certain element were to each other

        private ElementDiff()
        {
            // Starts as a difference so that elements with different names, or two elements
            // with no attributes, are reported as differing without being examined.
            IsDiff = true;
            AttributesAdded = new List<XAttribute>();
            AttributesRemoved = new List<XAttribute>();
            AttributesChanged = new List<XAttribute>();
        }

        /// <summary>
        /// Number of attributes that aren't shared (i.e. added, removed or changed)
        /// </summary>
        /// <returns></returns>
        public int NumDiffAttributes()
        {
            return AttributesAdded.Count() +
                   AttributesRemoved.Count() +
                   AttributesChanged.Count();
        }

        /// <summary>
        /// Tells us if we're only looking at the difference in this element's text value
        /// (assumes that the element are exactly the same other than value)
        /// </summary>
        /// <returns></returns>
        public bool IsDiffValue()
        {
            // Returns true when the text values are equal, despite the name; it compares Value,
            // which concatenates all descendant text.
            return ElemCompared.Value.Equals(ElemComparedTo.Value);
        }

        public XAttribute AttributeAdded(XName name)
        {
            return AttributesAdded.FirstOrDefault(attr => attr.Name == name);
        }

        public XAttribute AttributeRemoved(XName name)
        {
            return AttributesRemoved.FirstOrDefault(attr => attr.Name == name);
        }

        public XAttribute AttributeChanged(XName name)
        {
            return AttributesChanged.FirstOrDefault(attr => attr.Name == name);
        }

        /// <summary>
        /// Create a diff object that contains the differences found between 'elemCompared' and 'elemComparedTo'
        /// parameters.
        /// </summary>
        /// <param name="elemCompared"></param>
        /// <param name="elemComparedTo"></param>
        /// <returns></returns>
        public static ElementDiff Diff(XElement elemCompared,
                                       XElement elemComparedTo)
        {
            // Never returns null; callers treat a null only as "no candidates" from
            // findClosestMatchingElement.
            ElementDiff diff = new ElementDiff();
            diff.ElemCompared = elemCompared;
            diff.ElemComparedTo = elemComparedTo;

            // With a name mismatch all lists stay empty and the gap is infinite, so such an
            // element is never taken as the closest match.
            if (elemCompared.Name.Equals(elemComparedTo.Name) &&
                (elemCompared.Attributes().Count() > 0 || elemComparedTo.Attributes().Count() > 0))
            {
                int count = 0;
                int length = elemCompared.Attributes().Count();

                foreach (XAttribute attrib in elemCompared.Attributes())
                {
                    XAttribute attrib2 = elemComparedTo.Attribute(attrib.Name);
                    if (attrib2 == null)
                    {
                        diff.AttributesAdded.Add(attrib);
                        diff.AttributeDiffGap++;
                    }
                    else if (!attrib2.Value.Equals(attrib.Value))
                    {
                        // The value kept is the one from ElemCompared, which is what callers copy
                        // into the other element.
                        diff.AttributesChanged.Add(attrib);

                        // in cases where the length is longer, then we need to favor the ones that are
                        // changed near the beginning so that we don't pickup cases where the element
                        // might slightly differ. Note that this isn't a perfect solution since there
                        // could always be cases where this still fails, but the chances of that are
                        // more minimal with the algorithm that I've tested out.
                        diff.AttributeDiffGap += (Math.Pow(2, length - count) * length);
                    }
                    // Counts every attribute, matched or not, so the weight reflects document
                    // position rather than the number of changes.
                    count++;
                }

                // Second pass finds attributes present only in ElemComparedTo; matched names were
                // already handled above.
                foreach (XAttribute attrib in elemComparedTo.Attributes())
                {
                    if (elemCompared.Attribute(attrib.Name) == null)
                    {
                        diff.AttributesRemoved.Add(attrib);
                        diff.AttributeDiffGap++;
                    }
                }

                // Update diff based on whether we found differences or not
                diff.IsDiff = diff.NumDiffAttributes() > 0;
            }
            else if (!elemCompared.Name.Equals(elemComparedTo.Name))
            {
                diff.AttributeDiffGap = double.PositiveInfinity;
            }

            return diff;
        }
    }
}
