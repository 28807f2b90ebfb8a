using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;


namespace Galtarix.GALNEREL.Installer.CustomAction.MergeConfigNS
{
    public class MergeConfig
    {
        internal const string CONFIG_ID_NEW = "[INSTALLER CONFIG (NEW)]";
        internal const string CONFIG_ID_CUR = "[CUR CONFIG (ORIG)]";
        internal const string CONFIG_ID_OLD = "[INSTALLER CONFIG (PREV)]";

        /// <summary>
        /// When null at Merge time, Merge opens its own log file beside the current config and
        /// closes it afterwards; a logger passed in is never closed here.
        /// </summary>
        StreamWriter logger;

        #region Constructor
        public MergeConfig() { }
        public MergeConfig(StreamWriter logger)
            : this()
        {
            setLogger(logger);
        }
        #endregion
        public void setLogger(StreamWriter logger)
        {
            this.logger = logger;
        }

        #region Merge XML
        /// <summary>
        /// /// WARNING: It is assumed that only the Installer Developer is using this method to merge. If
        /// we want to utilize this in some other context, the algorithm needs additional testing (and possibly altering)
        /// 
        /// Some logic to merge configs. Logic should be changed to fit the specific site by changing source code.
        /// 
        /// 1: If element present in oldInstaller && curXml, replace with newInstaller version
        /// 2: If element present in curXml && not oldInstaller, replace with currentXml version
        /// 3: If element present in oldInstaller && not curXml, delete version from newInstaller if equal. Otherwise conflict (replace with newInstaller if not equal).
        /// 4: If element not present in curXml && not oldInstaller, leave alone (but log the conflict if are not equal)
        /// </summary>
        /// <param name="newConfigPath"></param>
        /// <param name="oldConfigPath"></param>
        /// <param name="curConfigPath"></param>
        /// <returns></returns>
        public string Merge(string newConfigPath,
                            string oldConfigPath,
                            string curConfigPath)
        {
            bool createLogger = false;
            if (logger == null)
            {
                string str_log_path = curConfigPath + ".merge.log";
                // Any log left by an earlier run is discarded so each run's log stands alone.
                File.Delete(str_log_path);
                logger = File.CreateText(str_log_path);
                createLogger = true;
            }
            
            // Only the new document is edited in place and returned; the old and current documents
            // are read-only inputs.
            try
            {
                // Load in the XML config Documents from the specifed paths
                XDocument newConfigDoc = XDocument.Load(newConfigPath);
                XDocument oldConfigDoc = XDocument.Load(oldConfigPath);
                XDocument curConfigDoc = XDocument.Load(curConfigPath);

                // Get the root level document elements
                XElement newConfigElem = newConfigDoc.Root;
                XElement oldConfigElem = oldConfigDoc.Root;
                XElement curConfigElem = curConfigDoc.Root;
                // Comparisons use the serialized text, so any difference in attribute order,
                // whitespace kept by the loader or comments counts as a change.
                string xml_cur_config = curConfigElem.ToString();

                // If new and cur config are equal, don't perform any logic
                if (newConfigElem.ToString().Equals(xml_cur_config))
                {
                    // In both early-exit branches the new document is returned unchanged.
                    logMessage("No differences found between " + CONFIG_ID_NEW + " and " + CONFIG_ID_CUR +
                                ". No changes made to the configuration");
                }
                // If cur and old config are equal, that means the user hasn't made any changes 
                // in cur config since the last installer changes. In other words only the new config
                // has changed, so we should apply the new config as-is
                else if (xml_cur_config.Equals(oldConfigElem.ToString()))
                {
                    logMessage("No differences found between " + CONFIG_ID_OLD + " and " + CONFIG_ID_CUR +
                                ". No changes made to the configuration");
                }
                else
                {
                    MergeElement(newConfigElem, oldConfigElem, curConfigElem);
                }

                // Return the resulting merged XML as a string
                return new StringBuilder("<?xml version=\"1.0\"?>")
                       .Append(System.Environment.NewLine)
                       .Append(newConfigDoc.ToString()).ToString();
            }
            finally
            {
                // Closes and clears only a logger opened in this call, so the same instance can
                // run Merge again and open a fresh log.
                if (createLogger)
                {
                    logger.Flush();
                    logger.Close();
                    logger = null;
                }
            }
        }
        /// <summary>
        /// Merge file contents from 3 separate types:
        /// 
        /// (a) newConfigElement: HEAD of the XML file
        /// (b) oldConfigElement: Earlier version of the XML file that was installed successfully
        /// (c) curConfigElement: Current XML File that we're trying to merge
        /// 
        /// NOTE: These configs are effectively 3 diff copies of same config file
        /// </summary>
        /// <param name="newConfigElement"></param>
        /// <param name="oldConfigElement"></param>
        /// <param name="curConfigElement"></param>
        private void MergeElement(XElement newConfigElement,
                                  XElement oldConfigElement,
                                  XElement curConfigElement)
        {
            // Recursive step. It edits newConfigElement and its subtree and never writes to the
            // old or current trees, except that elements from the current tree are attached to the
            // new tree by Add.
            string xml_cur_elem = curConfigElement.ToString();

            // 1 - Check if elements are equal, if so... then merge is finished for this element
            if (newConfigElement.ToString().Equals(xml_cur_elem) ||
                xml_cur_elem.Equals(oldConfigElement.ToString()))
            {
                // Either the current copy already equals the new one, or the user has not touched
                // it since the previous installer, so the new version wins as is.
                return;
            }

            /// 2 - check for un-identical versions of element under the same
            /// parent. This section runs through curConfigElement, newConfigElement and oldConfigElement
            /// to make sure that UNCHANGED elements perform the necessary updates
            /// 
            /// RUN LOOP:
            ///     if !containsElement(newConfigElements, curConfigElement)
            ///         check parent for element with the same name (directly under parent still, not ancestor)
            ///         
            ///             checks for updates to attributes, such as keys at the top layer
            ///             if exists, replace with newConfigVersion except with curConfigVersion values that were updated at the first
            ///             attribute level
            ///             
            ///             possibly do recursion to deeper layers
            ///         
            ///         if did not exist, add the element
            ///         
            /// RUN LOOP
            ///     if elementRemovedFromCurConfig
            ///     resolution is ambigiously (possibly intentionally) removed or (accidentally) removed
            
            /// The following vars store the items that have been found EXACTLY equal
            /// and don't require any updates. These variables will NOT be used in further analysis
            /// -- Remove these from tracking that 2nd run loop ...
            /// -- Remove these from tracking that 3rd run loop ...
            List<XElement> curConfigElements = new List<XElement>(curConfigElement.Elements().Select(elem => elem));
            // Working copies, so matched children can be removed without touching the documents.
            List<XElement> oldConfigElements = new List<XElement>(oldConfigElement.Elements().Select(elem => elem));
            
            Dictionary<XElement, XElement> elemsChanged = new Dictionary<XElement, XElement>();

            // Walks backwards so RemoveAt(i) does not shift the indexes still to be visited.
            for (int i = curConfigElements.Count - 1; i >= 0; i--)
            {
                XElement curElem = curConfigElements[i];
                // Pairs a current child with an old child by name and attributes only; the
                // children of the two may still differ, which is handled in the loop over
                // elemsChanged.
                XElement oldElem = findMatchingElement(curElem, oldConfigElements, false);
                
                if (oldElem != null)
                {
                    // Each old child is paired at most once because it is removed from the list,
                    // so duplicates pair one to one in order.
                    elemsChanged.Add(curElem, oldElem);

                    // Remove items so that we don't waste time later
                    curConfigElements.RemoveAt(i);
                    oldConfigElements.Remove(oldElem);
                }
            }


            // What is left here are current children with no old match by name and attributes,
            // meaning the user added or edited them.
            foreach (XElement curConfigInnerElem in curConfigElements)
            {
                string path = toPath(curConfigInnerElem);
                // Lazy query over the new element; it is re-evaluated on each use, so elements
                // added or removed earlier in this loop show up in later lookups.
                IEnumerable<XElement> newConfigSameElements = newConfigElement.Elements(curConfigInnerElem.Name);
                XElement newConfigInnerElem = findMatchingElement(curConfigInnerElem, newConfigSameElements, false);
                
                if (newConfigInnerElem == null)
                {
                    ElementDiff elemDiff = findClosestMatchingElement(curConfigInnerElem,
                                                                      newConfigSameElements);

                    if (elemDiff == null)
                    {
                        logMessage(CONFIG_ID_CUR + " has new element not contained in " +
                                        CONFIG_ID_NEW + ": Adding element to " +
                                        CONFIG_ID_NEW + ": " + path);
                        // Adding an element that already has a parent makes LINQ to XML attach a
                        // copy, so the current tree keeps its own node.
                        newConfigElement.Add(curConfigInnerElem);
                    }
                    // In this case, the user has added an element under the same parent as a previously existing element, but preserved
                    // the same base XML element structure.
                    //
                    // We want to make sure that we pick up and add these sorts of elements but we don't want to replace what we already have
                    else
                    {
                        // A same-named sibling exists in the new config, so this is treated as an
                        // edit of it rather than a brand new element.
                        mergeAddedElements(elemDiff, 
                                           oldConfigElement.Elements(curConfigInnerElem.Name));
                    }
                }

                // Some logging. This section does not actually do anything other than report more information
                // in the logs for the user to evaluate
                else if (findMatchingElement(curConfigInnerElem, 
                                             newConfigSameElements,
                                             true) == null) // Record only: off by one key examples
                {
                    //The code gets here when there are two elements that have the same 
                    //parent and name, but are not exactly identical and the changes 
                    //are not picked up in step 2, therefore the code is unsure on how to 
                    //handle this case. Most cases have been caught already, leaving the 
                    //few below to be caught.
                    logConflict(newConfigInnerElem, 
                                null, 
                                curConfigInnerElem, 
                                "Cannot add new element from " + 
                                CONFIG_ID_CUR
                                + ". Using " +
                                CONFIG_ID_NEW 
                                + " version.");
                }
            }

            // (Item 2) Look through all OLD installer config elements for a corresponding element in the new installer
            // but no corresponding element in the current config. If the new installer's element is unchanged from
            // the old installer's element, there isn't any chance for an existing conflict, so remove the element.
            //
            // Otherwise there could have been an increment to the old installer version that was not merged from the current's
            // installation version (either before the installation of the new version OR after the installation of the
            // new version but the user just didn't update the configuration file). Add the conflict to the conflict
            // list for manual artisan review.
            foreach (XElement oldConfigInnerElem in oldConfigElements)
            {
                // Children of the old config with no current counterpart by name and attributes,
                // meaning the user removed or edited them.
                IEnumerable<XElement> newConfigSameElems = newConfigElement.Elements(oldConfigInnerElem.Name);
                IEnumerable<XElement> curConfigSameElems = curConfigElement.Elements(oldConfigInnerElem.Name);
                XElement newConfigInnerElem = findMatchingElement(oldConfigInnerElem, 
                                                                  newConfigSameElems,
                                                                  false);
                
                if (newConfigInnerElem != null)
                {
                    // (Item 2) Changes found in the TOP XML Element of the new config (new/head config we are merging
                    // INTO). Update this XML tree to the new version below this level, we will continue to process any
                    // changes in subsequent layers of the tree.
                    //
                    // NOTE: We won't get to this merging code unless we found that this equal element is NOT identical
                    // to the element in the current config. Ex:
                    //
                    // <AssemblyFilePath>D:\kds_2_30\MSI\RESOURCES\PAPER_SELECT_CONTROL_TABLE.xml</AssemblyFilePath>
                    //
                    // HEAD/NEW version changed to:
                    // <AssemblyFilePath>D:\KAPPX\GaltarixImageProductsKAPPXInstallerLocal\MSI\RESOURCES\PAPER_SELECT_CONTROL_TABLE.xml</AssemblyFilePath>
                    //
                    // And we need to update this to exclude the install path like the one above, excluding the rest of the path
                    // "MSI\RESOURCES\PAPER_SELECT_CONTROL_TABLE.xml</AssemblyFilePath>".
                    //
                    // If for some reason, the old config doesn't contain the same element in this block, then the User/Artisan has
                    // either added a custom version of this element OR renamed the element and the installer is doing what it is
                    // supposed to do.
                    if (isEqual(oldConfigInnerElem,
                                newConfigInnerElem,
                                true))
                    {
                        // Check BACK in the CURRENT config to find evidence of the same element in there. If there isn't
                        // evidence of the same element in the CURRENT config, then the user has intentionally/accidentally
                        // removed this element and we will have to ask the artisan to manually resolve this conflict. Otherwise>
                        ElementDiff curDiff = findClosestMatchingElement(oldConfigInnerElem,
                                                                         curConfigSameElems);
                        // No current child shares the name, so the user removed it and the
                        // unchanged installer copy is dropped too.
                        if (curDiff == null)
                        {
                            logMessage("Element removed in " + CONFIG_ID_CUR + " but not in " + CONFIG_ID_NEW +
                                        ". Removing element in " +
                                        CONFIG_ID_NEW + ": " + System.Environment.NewLine +
                                        newConfigInnerElem);

                            newConfigInnerElem.Remove();
                        }
                        // In this case, the user has changed an element and the installer has not changed the element, therefore we can safely update this element
                        else if (curDiff.AttributesChanged.Count() > 0)
                        {
                            // In this case (if numAttributes == numAttributesChanged), then all attributes changed AND old element == new element
                            // and the user has decided to remove this element in the current config file. So remove this element
                            // from the config.
                            if ((oldConfigInnerElem.HasAttributes &&
                                curDiff.AttributesChanged.Count() == oldConfigInnerElem.Attributes().Count()))
                            {
                                logMessage("Element removed in " + CONFIG_ID_CUR + " but not in " + CONFIG_ID_NEW +
                                             ". Removing element in " +
                                             CONFIG_ID_NEW + ": " + System.Environment.NewLine +
                                             newConfigInnerElem);

                                newConfigInnerElem.Remove();
                            }
                            // In these cases, we also cannot verify what to do with the element, let the Diger know
                            else
                            {
                                logConflict(newConfigInnerElem,
                                            oldConfigInnerElem,
                                            null,
                                            "Element removed in " + CONFIG_ID_CUR + " but was changed in  " +
                                             CONFIG_ID_NEW + ". Using " + CONFIG_ID_NEW + " version.");
                            }
                        }
                    }
                    // If we find differences somewhere in this XML element, then we cannot confirm whether the installer's version
                    // has been renamed, the user has removed this element accidentally or on purpose. So let's verify that with the user.
                    else
                    {
                        logConflict(newConfigInnerElem,
                                    oldConfigInnerElem,
                                    null,
                                    "Element removed in " + CONFIG_ID_CUR + " but was changed in  " +
                                     CONFIG_ID_NEW + ". Using " + CONFIG_ID_NEW + " version.");
                    }
                }
                else
                {
                    // The installer removed or renamed this element and the user did too; a
                    // conflict is logged only when a same-named new element differs in its first
                    // attribute, which suggests a rename.
                    ElementDiff curDiff = findClosestMatchingElement(oldConfigInnerElem,
                                                                     curConfigSameElems);

                    // A closest match sharing the first attribute means the user kept the element,
                    // so nothing is reported.
                    if ((curDiff == null
                        || !isFirstAttributeEqual(oldConfigInnerElem, curDiff.ElemComparedTo)))
                    {
                        ElementDiff newConfigDiff = findClosestMatchingElement(oldConfigInnerElem,
                                                                               newConfigSameElems);
                        XElement newInnerChangedElem = newConfigDiff != null ? newConfigDiff.ElemComparedTo : null;

                        if (newInnerChangedElem != null &&
                            !isFirstAttributeEqual(oldConfigInnerElem, newInnerChangedElem))
                        {
                            logConflict(newInnerChangedElem,
                                        oldConfigInnerElem,
                                        null,
                                        "Element removed in " + CONFIG_ID_CUR + " could have been renamed in " +
                                        CONFIG_ID_NEW + ". Using " + CONFIG_ID_NEW + " version.");
                        }
                    }
                }
            }

            // Look through all Element in the Head config that has no equivelent element in the newConfig,
            // but had a previous entry in the OLD config. Add these as a conflicts and warnings into the log.
            //
            // In this case, we would have had some previous version of the dotNet assembly XML configuration
            // that may not have been updated in the current config. We should warn the user of these possibilities and ask
            // for a manual review.
            //
            // ex:
            // <dotnetAssemblyDescriptions>
            //    <dotnetAssemblyDescription>
            //    <dotnetAssemblyDescription>
            //    <dotnetAssemblyDescription>
            //    <dotnetAssemblyDescription>
            //    <dotnetAssemblyDescription>
            foreach (KeyValuePair<XElement, XElement> compElementPair in elemsChanged) // (curConfigInnerElem, oldConfigInnerElem)
            {
                // Key is the current child and Value the old child; they agree on name and
                // attributes, and differences may lie in text or nested children.
                XElement curConfigInnerElem = compElementPair.Key;
                string path = toPath(curConfigInnerElem);
                XElement oldConfigInnerElem = compElementPair.Value;

                IEnumerable<XElement> newConfigSameElems = newConfigElement.Elements(compElementPair.Key.Name);

                XElement newConfigInnerElem = findMatchingElement(compElementPair.Key, 
                                                                  newConfigSameElems,
                                                                  false);
                if (newConfigInnerElem != null)
                {
                    // Leaf elements are compared by text value only, since there is nothing below
                    // them to recurse into.
                    if (!newConfigInnerElem.HasElements &&
                        !oldConfigInnerElem.HasElements &&
                        !curConfigInnerElem.HasElements)
                    {
                        //In this segment, if the elements have no child elements, mainly due to reaching the 
                        //bottom of a certain branch. Will already have handled most cases, will review the 1 key issue later on
                        if (newConfigInnerElem.Value.Equals(oldConfigInnerElem.Value))
                        {
                            if (!newConfigInnerElem.Value.Equals(curConfigInnerElem.Value))
                            {
                                logMessage("Replacing content with " +
                                           CONFIG_ID_CUR + " at path = " +
                                           path + System.Environment.NewLine +
                                           curConfigInnerElem);

                                // Adds the user's copy at the end of the parent before removing
                                // the installer copy, so sibling order can change.
                                newConfigInnerElem.Parent.Add(curConfigInnerElem);
                                newConfigInnerElem.Remove();
                            }
                        }
                        else if (!curConfigInnerElem.Value.Equals(oldConfigInnerElem.Value))
                        {
                            logConflict(newConfigInnerElem,
                                        oldConfigInnerElem,
                                        curConfigInnerElem,
                                        "Changed element has also been changed in  " +
                                        CONFIG_ID_NEW + ". Using " + CONFIG_ID_NEW + " version.");
                        }
                    }
                    else
                    {
                        // Non-leaf elements recurse so each nested level gets the same three-way
                        // treatment.
                        MergeElement(newConfigInnerElem, compElementPair.Value, compElementPair.Key);
                    }
                }
                else if (!isEqual(compElementPair.Key, 
                                  compElementPair.Value, 
                                  true))
                {
                    //Trying to mitigate false conflicts here, but might be slightly off on which version to take if user had changed
                    //the element, but mocking changes unsure
                    ElementDiff newConDiffElement = findClosestMatchingElement(compElementPair.Value, 
                                                                               newConfigSameElems);

                    // The ElemComparedTo check is redundant because Diff always sets it, so only
                    // an empty candidate list reaches the conflict branch.
                    if (newConDiffElement == null
                        || newConDiffElement.ElemComparedTo == null)
                    {
                        logConflict(newConfigInnerElem,
                                    compElementPair.Value,
                                    compElementPair.Key,
                                    "Element was changed but removed in  " + CONFIG_ID_NEW +
                                    ". Using " + CONFIG_ID_NEW + " version.");
                    }
                    else
                    {
                        // Recomputes the closest new sibling from the current element rather than
                        // the old one, so the attribute changes copied later come from the user's
                        // copy.
                        ElementDiff curConfigDiff = findClosestMatchingElement(compElementPair.Key, 
                                                                               newConfigSameElems);

                        mergeChangedElements(curConfigDiff, 
                                             oldConfigElement.Elements(compElementPair.Key.Name));
                    }
                }
            }
        }
        #endregion

        #region Merge Support Functions
        /// <summary>
        /// In this scenario (case 3), we have already detected that we have a new XML element in the current
        /// configuration that the new installer doesn't have. How do we determine if this IS a new element or
        /// if the element has just been intentionally updated?
        /// 
        /// Check for matches these locations to see if we can intentifty a match.
        /// 
        /// (a) Check the new installer location for an element with the same name and content as XML Element
        /// (b) Check the old installer location for an element with the same name and content as XML Element
        ///
        /// curConfigElem: -- Missing in new installer
        ///     <root>
        ///         <child>
        ///             <key att1="att1"
        ///                  att2="newinstaller att 2"
        ///                  att3="current config attb" />
        ///                  att4="new installer att 4"/>
        /// 
        /// oldConfigElem:
        ///     <root>
        ///         <child>
        ///             <key att1="att1" 
        ///                  att2="oldinstaller att 2" 
        ///                  att5="old config att 4" />
        ///
        /// newConfigElem:
        ///     <root>
        ///         <child>
        ///             <key att1="att1"
        ///                  att2="newinstaller att 2"
        ///                  att4="new installer att 4" />
        /// </summary>
        private void mergeAddedElements(ElementDiff curNewConfigDiff,
                                        IEnumerable<XElement> oldConfigElems)
        {
            // curNewConfigDiff compares the current element against its closest new sibling;
            // curElem is the user's copy and newElem the installer's.
            XElement curElem = curNewConfigDiff.ElemCompared;
            string path = toPath(curElem);

            // Now, check the old config file, is there the same element in the old config file (also has some changes, perhaps more and different)
            // So we might need to modify the new config element to resolve any possible merge conflicts???
            XElement newElem = curNewConfigDiff.ElemComparedTo;
            // Called only with a non-null newElem; if the old parent has no child of this name,
            // this returns null and the element is logged as a conflict.
            ElementDiff curOldConfigDiff = findOldCounterpart(newElem, curElem, oldConfigElems);
            if (curOldConfigDiff == null)
            {
                return;
            }
            // Proceeds when the new sibling equals its old counterpart by attributes while the
            // user's copy differs, or when the user changed no attribute values. Otherwise both
            // sides changed values and it is a conflict.
            if ((curOldConfigDiff.NumDiffAttributes() == 0 &&
                curNewConfigDiff.NumDiffAttributes() > 0) ||
                curNewConfigDiff.AttributesChanged.Count() == 0)
            {
                // Update changed attributes from current to new
                if (curNewConfigDiff.AttributesChanged.Count() > 0)
                {
                    // A case like a character just being typo-ed, we want to keep the new installer version
                    if (curElem.HasAttributes &&
                        isFirstAttributeEqual(curElem, 
                                              newElem))
                    {
                        foreach (XAttribute attrib in curNewConfigDiff.AttributesChanged)
                        {
                            logMessage("Updating attribute '" + attrib.Name +
                                       " = " + attrib.Value +
                                       "' to " + CONFIG_ID_NEW + " " +
                                       "at path = " + path);
                            newElem.SetAttributeValue(attrib.Name,
                                                      attrib.Value);
                        }
                    }
                    else
                    { 
                        logConflict(newElem,
                                    curOldConfigDiff.ElemComparedTo,
                                    curElem,
                                    "Changes made to one or more attributes in "
                                    + CONFIG_ID_CUR + ". However cannot determine whether to add as " +
                                    "separate element or replace. Using " +
                                    CONFIG_ID_NEW + " version.");
                    }

                    // We might are also trying to catch cases where new element could have also been added as a child to this 
                    // same element in the same parent as the modified element
                    MergeElement(newElem, curOldConfigDiff.ElemComparedTo, curElem);
                }
                else if (curNewConfigDiff.AttributesAdded.Count() > 0 ||
                         curNewConfigDiff.AttributesRemoved.Count() > 0)
                {
                    // There were additional attributes added to the new version of xml element from the current version. 
                    // Go ahead and add these
                    if (curNewConfigDiff.AttributesAdded.Count() > 0)
                    {
                        foreach (XAttribute attrib in curNewConfigDiff.AttributesAdded)
                        {
                            // Skips attributes that the installer itself dropped since the old
                            // version, so an installer removal is not undone.
                            if (curOldConfigDiff.AttributeRemoved(attrib.Name) == null)
                            {
                                logMessage("Adding attribute '" + attrib.Name +
                                           "' to " + CONFIG_ID_NEW + " at path = " + path);
                                newElem.SetAttributeValue(attrib.Name, 
                                                          attrib.Value);
                            }
                        }
                    }

                    // There were attributes removed from the new version of the xml element from the current version...
                    // remove the attribute from the final result file. Remove the specific attribute from the further analysis
                    // on the rest of the folder
                    if (curNewConfigDiff.AttributesRemoved.Count() > 0)
                    {
                        foreach (XAttribute attrib in curNewConfigDiff.AttributesRemoved)
                        {
                            // Keeps attributes that the installer added or changed since the old
                            // version, even though the user's copy lacks them.
                            if (curOldConfigDiff.AttributeAdded(attrib.Name) == null &&
                                curOldConfigDiff.AttributeChanged(attrib.Name) == null)
                            {
                                logMessage("Removing attribute '" + attrib.Name +
                                            "' from " + CONFIG_ID_NEW + " at path = " + path);
                                // Setting null removes the attribute in LINQ to XML.
                                newElem.SetAttributeValue(attrib.Name, null);
                            }
                        }
                    }

                    MergeElement(newElem, curOldConfigDiff.ElemComparedTo, curElem);
                }
                else
                {
                    logMessage(CONFIG_ID_CUR + " has new element not contained in " +
                                CONFIG_ID_NEW + ": Adding element to " +
                                CONFIG_ID_NEW + " at path = " + path);
                    // Neither side differs in attributes, so the user's copy is appended as an
                    // extra sibling; a copy is added because curElem is still attached to the
                    // current tree.
                    newElem.Parent.Add(curElem);
                }
            }
            else
            {
                // A different first attribute suggests a rename; the new element is left alone and
                // the log names the old closest match.
                if (curElem.HasAttributes &&
                    !isFirstAttributeEqual(curElem, 
                                           newElem))
                {
                    // In this case, this is probably a renamed XML entry... keep the new installer's name
                    // (i.e. preserving innocent changes made to the xml element)
                    ElementDiff oldClosestElement = findClosestMatchingElement(curElem,
                                                                               oldConfigElems);
                    logConflict(null,
                                oldClosestElement.ElemComparedTo,
                                curElem,
                                "Cannot add or replace new element from " +
                                CONFIG_ID_CUR + ". There is a" +
                                " strong possibility that " + CONFIG_ID_NEW + " may have" +
                                " removed the element. Using " +
                                CONFIG_ID_NEW + " version.");
                }
                else
                {
                    logConflict(curNewConfigDiff.ElemComparedTo,
                                curOldConfigDiff.ElemComparedTo,
                                curElem,
                                "Cannot add or replace new element from " +
                                CONFIG_ID_CUR + ". Using " +
                                CONFIG_ID_NEW + " version.");
                }
            }
        }

        /// <summary>
        /// The old config's element closest to the installer's new element, for mergeAddedElements
        /// and mergeChangedElements. Where the old parent has no child of this name, null is
        /// returned and the user's element is logged as a conflict.
        /// </summary>
        private ElementDiff findOldCounterpart(XElement newElem,
                                               XElement curElem,
                                               IEnumerable<XElement> oldConfigElems)
        {
            ElementDiff curOldConfigDiff = findClosestMatchingElement(newElem, oldConfigElems);
            if (curOldConfigDiff == null)
            {
                logConflict(newElem,
                            null,
                            curElem,
                            "Cannot add or replace new element from " +
                            CONFIG_ID_CUR + ". Using " +
                            CONFIG_ID_NEW + " version.");
            }
            return curOldConfigDiff;
        }

        /// <summary>
        /// Same decision table as mergeAddedElements, used for elements that existed in the old
        /// config. Here recursion runs after every attribute case, including the conflict-free one
        /// where nothing changed.
        /// </summary>
        private void mergeChangedElements(ElementDiff curNewConfigDiff,
                                          IEnumerable<XElement> oldConfigElems)
        {
            XElement curElem = curNewConfigDiff.ElemCompared;
            string path = toPath(curElem);

            // Now, check the old config file, is there the same element in the old config file (also has some changes, perhaps more and different)
            // So we might need to modify the new config element to resolve any possible merge conflicts???
            XElement newElem = curNewConfigDiff.ElemComparedTo;
            ElementDiff curOldConfigDiff = findOldCounterpart(newElem, curElem, oldConfigElems);
            if (curOldConfigDiff == null)
            {
                return;
            }
            // The same condition as in mergeAddedElements.
            if ((curOldConfigDiff.NumDiffAttributes() == 0 &&
                curNewConfigDiff.NumDiffAttributes() > 0) ||
                curNewConfigDiff.AttributesChanged.Count() == 0)
            {
                // Update changed attributes from current to new
                if (curNewConfigDiff.AttributesChanged.Count() > 0)
                {
                    // Changes made to curConfig that we need to update in the newConfig
                    if (isFirstAttributeEqual(curElem, newElem))
                    {
                        foreach (XAttribute attrib in curNewConfigDiff.AttributesChanged)
                        {
                            logMessage("Updating attribute '" + attrib.Name +
                                   " = " + attrib.Value +
                                   "' to " + CONFIG_ID_NEW + " at path = " + path);
                            newElem.SetAttributeValue(attrib.Name, attrib.Value);
                        }
                    }
                    else
                    {
                        logConflict(newElem,
                                    curOldConfigDiff.ElemComparedTo,
                                    curElem,
                                    "Changes made to one or more attributes in "
                                    + CONFIG_ID_CUR +
                                    ". However cannot determine whether to add as " +
                                    "separate element or replace. Using " +
                                    CONFIG_ID_NEW + " version.");
                    }
                }
                else if (curNewConfigDiff.AttributesAdded.Count() > 0 ||
                         curNewConfigDiff.AttributesRemoved.Count() > 0)
                {
                    // Changes made to curConfig that we need to update in the newConfig
                    if (curNewConfigDiff.AttributesAdded.Count() > 0)
                    {
                        foreach (XAttribute attrib in curNewConfigDiff.AttributesAdded)
                        {
                            if (curOldConfigDiff.AttributeRemoved(attrib.Name) == null)
                            {
                                logMessage("Adding attribute '" + attrib.Name + 
                                            "' to " + CONFIG_ID_NEW + " at path = " + path);
                                newElem.SetAttributeValue(attrib.Name, attrib.Value);
                            }
                        }
                    }

                    if (curNewConfigDiff.AttributesRemoved.Count() > 0)
                    {
                        foreach (XAttribute attrib in curNewConfigDiff.AttributesRemoved)
                        {
                            if (curOldConfigDiff.AttributeAdded(attrib.Name) == null &&
                                curOldConfigDiff.AttributeChanged(attrib.Name) == null)
                            {
                                logMessage("Removing attribute '" + attrib.Name +
                                           "' from " + CONFIG_ID_NEW + " at path = " + path);
                                newElem.SetAttributeValue(attrib.Name, null);
                            }
                        }
                    }
                }
                
                // Recurses even after a logged conflict in the branch above, so nested changes
                // still merge into newElem.
                MergeElement(newElem, curOldConfigDiff.ElemComparedTo, curElem);
            }
            else
            {
                // Unlike the same check in mergeAddedElements, there is no HasAttributes guard
                // inside the first branch here; isFirstAttributeEqual already returns false
                // without attributes.
                if (curElem.Attributes().Count() > 0 && 
                    !isFirstAttributeEqual(curElem, 
                                           newElem))
                {
                    // In this case, this is probably a renamed XML entry... keep the new installer's name
                    // (i.e. preserving innocent changes made to the xml element)
                    ElementDiff oldClosestElement = findClosestMatchingElement(curElem,
                                                                               oldConfigElems);
                    logConflict(null, 
                                oldClosestElement.ElemComparedTo,
                                curElem,
                                "Cannot add or replace new element from " +
                                CONFIG_ID_CUR + ". There is a" +
                                " strong possibility that " + CONFIG_ID_NEW + " may have" +
                                " removed the element. Using " +
                                CONFIG_ID_NEW + " version.");
                }
                else
                {
                    logConflict(curNewConfigDiff.ElemComparedTo,
                                curOldConfigDiff.ElemComparedTo,
                                curElem,
                                "Cannot add or replace new element from " +
                                CONFIG_ID_CUR + ". Using " +
                                CONFIG_ID_NEW + " version.");
                }
            }
        }

        /// <summary>
        /// Algorithm to determine, for a 'searchingElem' and a group of 'comparedElems' what the closes element
        /// in the 'comparedElem' list relative to searchingElem. Calculation based on the element.diffGap() attribute.
        /// The element with the least diff gap is the closest match.
        /// </summary>
        /// <param name="searchingElem"></param>
        /// <param name="comparedElems"></param>
        /// <returns></returns>
        public static ElementDiff findClosestMatchingElement(XElement searchingElem, 
                                                             IEnumerable<XElement> comparedElems)
        {

            // Returns null only when there are no candidates. On equal gaps the earliest candidate
            // wins because the comparison is strict.
            ElementDiff element = null;
            // The sequence is enumerated several times; it is lazy over a live tree, so it must
            // not change during this call.
            if (comparedElems.Count() > 0)
            {
                element = ElementDiff.Diff(searchingElem, comparedElems.First());
                foreach (XElement compareElem in comparedElems.Skip(1))
                {
                    ElementDiff diff = ElementDiff.Diff(searchingElem, compareElem);
                    if (diff.AttributeDiffGap < element.AttributeDiffGap)
                    {
                        element = diff;
                    }
                }
            }

            return element;
        }

        public static XElement findMatchingElement(XElement searchingElem, IEnumerable<XElement> elems, bool includeChildren)
        {
            // Arguments are passed in reverse order to isEqual, which matters because isEqual
            // walks elem1's attributes and children.
            return elems.FirstOrDefault(elem => isEqual(elem, searchingElem, includeChildren));
        }
        public static bool isEqual(XElement elem1, XElement elem2, bool includeChildren)
        {
            IEnumerable<XElement> elem1Children = elem1.Elements();
            IEnumerable<XElement> elem2Children = elem2.Elements();
            if (elem1.Name.Equals(elem2.Name) &&
                elem1.Attributes().Count() == elem2.Attributes().Count())
            {
                // Without children, two elements with no attributes match on name alone, so text
                // and nested content are ignored.
                if (!includeChildren && elem1.Attributes().Count() == 0)
                {
                    return true;
                }

                //~~Check to see if any attributes are not equal, even if the attribute count is the same
                foreach (XAttribute attrib1 in elem1.Attributes())
                {
                    XAttribute attrib2 = elem2.Attribute(attrib1.Name);
                    // With equal counts, checking that every attribute of elem1 exists in elem2
                    // with the same value makes the attribute sets identical regardless of order.
                    if (attrib2 == null || !attrib2.Value.Equals(attrib1.Value))
                    {
                        return false;
                    }
                }
                if (includeChildren)
                {
                    // Value concatenates all descendant text, so this compares the whole subtree's
                    // text before matching children.
                    if (!elem1.Value.Equals(elem2.Value) ||
                        elem1.Elements().Count() != elem2.Elements().Count())
                    {
                        return false;
                    }

                    // A child of elem1 may match any child of elem2, and one elem2 child can match
                    // several, so duplicates in one and distinct children in the other can still
                    // compare equal.
                    foreach (XElement childElem1 in elem1Children)
                    {
                        bool foundChild = false;
                        foreach (XElement childElem2 in elem2Children)
                        {
                            if (isEqual(childElem1, childElem2, true))
                            {
                                foundChild = true;
                            }
                        }

                        if (!foundChild)
                        {
                            return false;
                        }
                    }
                }
                
                return true;
            }

            return false;
        }

        /// <summary>
        /// Without doing a recursive check of elements, we might be able to detect patterns from the element.
        /// Majority of attribute changes take place at the first level, so check these to see if they are 
        /// equal. Also a good way to match children when we're actually comparing cur with prev and file.
        /// </summary>
        /// <param name="elem1"></param>
        /// <param name="elem2"></param>
        /// <returns></returns>
        private bool isFirstAttributeEqual(XElement elem1, XElement elem2)
        {
            // Elements without attributes never count as equal here, even to each other.
            if (elem1.HasAttributes && elem2.HasAttributes)
            {
                XAttribute first = elem1.FirstAttribute;
                XAttribute second = elem2.FirstAttribute;

                // Compares only the attribute that comes first in document order, so reordering
                // attributes changes the outcome.
                return first.Name.Equals(second.Name) &&
                       first.Value.Equals(second.Value);
            }

            return false;
        }
        #endregion

        #region Log Support Functions
        private void logConflict(XElement newConfigElem,
                                 XElement oldConfigElem,
                                 XElement curConfigElem,
                                 string message)
        {
            StringBuilder conflict = new StringBuilder(System.Environment.NewLine)
                    .Append("CONFLICT FOUND at path '")
                        .Append(curConfigElem != null ? toPath(curConfigElem) : toPath(newConfigElem)).Append("'. ")
                    .Append(System.Environment.NewLine)
                    .Append(message)
                    .Append(System.Environment.NewLine)
                    .Append(CONFIG_ID_CUR).Append(": ")
                    .Append(System.Environment.NewLine)
                    .Append("    ")
                        .Append(curConfigElem != null ? curConfigElem.ToString() : "Removed");
            if (newConfigElem != null)
            {
                conflict.Append(System.Environment.NewLine)
                        .Append(CONFIG_ID_NEW).Append(": ")
                        .Append(System.Environment.NewLine)
                        .Append("    ")
                        .Append(newConfigElem);
            }
            if (oldConfigElem != null)
            {
                conflict.Append(System.Environment.NewLine)
                        .Append(CONFIG_ID_OLD).Append(": ")
                        .Append(System.Environment.NewLine)
                        .Append("    ")
                        .Append(oldConfigElem);
            }
            conflict.Append(System.Environment.NewLine);

            logMessage(conflict.ToString());
        }

        /// <summary>
        /// Adding information to the logger is something that we need to add more details to. Increment logging like changes
        /// to the confg could help in the case where artisans need to go through this log and view the affects that this application
        /// had on the configuration
        /// </summary>
        /// <param name="message"></param>
        private void logMessage(string message)
        {
            // Each entry is followed by a blank line; the caller must set a logger before any
            // merge step logs, or this throws.
            logger.WriteLine(message);
            logger.WriteLine();
        }

        /// <summary>
        /// Convert an xml element to a single-line path string. Single-line is nicer for the user to read. Will report the currently highlighted and selected element in xml
        /// as a path.
        /// 
        /// Ex:
        ///     XML:
        ///         <jkadf a="b">                               
        ///             <somechild someatt="c">                 (1)
        ///                 <kdjaf a="a">
        ///                     <child><innerchild /></child>   (2)
        ///                 </kdjaf>
        ///             </somechild>
        ///         </jkadf>
        ///      
        ///      Path Version of (2) if (1) was selected/identified
        ///      jkadf somechild child
        /// </summary>
        /// <param name="elem"></param>
        /// <returns></returns>
        private static string toPath(XElement elem)
        {
            StringBuilder builder = new StringBuilder();
            // Ancestors come nearest first, so they are reversed to print from the root down,
            // joined by '/'.
            foreach (XElement ancestor in elem.Ancestors().Reverse())
            {
                builder.Append(ancestor.Name).Append('/');
            }
            builder.Append(elem.Name);

            // Append unique attributes to the end of the string
            foreach (XAttribute attrib in elem.Attributes())
            {
                // Only the element's own attributes are shown, giving values that usually tell
                // same-named siblings apart.
                builder.Append(" ")
                       .Append(attrib.Name)
                       .Append("=\"");
                builder.Append(attrib.Value)
                       .Append('"');
            }

            return builder.ToString();
        }
        #endregion
    }
}
