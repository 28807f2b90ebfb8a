/*
 * Answers questions about extraction field definitions by following the class hierarchy. A field's
 * locator comes from the field itself or, for derived fields, from the same-named field in the
 * parent class or in the project root class. IsTrainable, IsCharacterInfoSupportedForLocator and
 * GetTrainableExtractionMethods all start from that locator. They look it up in the field's owning
 * class, which they get from the project by ClassID, and then ask that class which trainable
 * locators it yields. Fields and locators that belong to the root class (ID 0) are excluded, and
 * resolving a derived field needs a project.
 */
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;

namespace Galtarix.Cascade.Extensions
{
    public static class CscFieldDefExtensions
    {
        /// <summary>
        /// Class ID 0 marks the project root class, the same value as
        /// CscClassExtensions.ROOT_CLASS_ID.
        /// </summary>
        private const int ROOT_CLASS_ID = 0;

        /// <summary>
        /// Determines whether the [item def] is trainable.
        /// </summary>
        /// <param name="cscFieldDef">The CSC field definition reference.</param>
        /// <returns>
        ///   <c>true</c> if the [item def] is trainable; otherwise, <c>false</c>.
        /// </returns>
        public static bool IsTrainable(this CscFieldDef cscFieldDef, ICscProject cscProject)
        {
            // Fields owned by the root class are never trainable, whatever their locator.
            if (cscFieldDef.ClassID == ROOT_CLASS_ID)
            {
                return false;
            }

            // The flag passed is true exactly when no project is given. The check below runs on
            // the resolved definition, so a field whose definition belongs to the root class is
            // also rejected, even if this field's own ClassID is not 0.
            CscFieldDef theFieldDef = cscFieldDef.GetDefinition(cscProject == null);

            if (theFieldDef.ClassID == ROOT_CLASS_ID)
            {
                return false;
            }

            // The locator is resolved from the original field, not from its definition; null means
            // neither the field nor its parent or root counterparts name a locator.
            LocatorNameInfo locatorNameInfo = cscFieldDef.GetLocatorNameInfo(cscProject);
            if (locatorNameInfo == null || cscProject == null)
            {
                return false;
            }

            // Without a project the owning class cannot be resolved, so the field is treated as
            // not trainable above.
            var owningClass = cscProject.get_ClassByID(cscFieldDef.ClassID);
            // The locator is looked up by the resolved name among the owning class's locators, so
            // for a derived field this is the name given by an ancestor's field.
            var cscLocatorDef = owningClass.Locators.get_ItemByName(locatorNameInfo.Name);

            // Like the field, the locator is resolved to its definition, and a locator defined in
            // the root class is not trainable.
            var theLocatorDef = cscLocatorDef.GetDefinition();
            if (theLocatorDef.ClassID == ROOT_CLASS_ID)
            {
                return false;
            }
            var tableModelName = cscFieldDef.TableModelName;
            // Table output is inferred from a non-empty TableModelName, so a field with any table
            // model name passes true here.
            bool locatorHasTableOutput = !string.IsNullOrEmpty(tableModelName);

            // The field is trainable when the owning class reports at least one trainable locator
            // for this locator and output kind.
            List<LocatorNameInfo> trainableLocatorNameInfos = owningClass.GetTrainableLocatorNameInfos(locatorNameInfo, locatorHasTableOutput);
            return trainableLocatorNameInfos.Count > 0;
        }

        /// <summary>
        /// Walks down the class tree, depth first, stopping at the first trainable match: first the
        /// field itself, then the same-named field in each class below its owner. A root-class
        /// field starts from the project's base classes, and any other field starts from its owning
        /// class's subclasses.
        /// </summary>
        public static bool IsTrainableInClassOrSubClasses(this CscFieldDef cscFieldDef, CscProject cscProject)
        {
            if (cscFieldDef.IsTrainable(cscProject))
            {
                return true;
            }

            if (cscFieldDef.ClassID == ROOT_CLASS_ID)
            {
                // BaseClasses and SubClasses are indexed from 1, so both loops run from 1 to Count
                // inclusive.
                for (int subClassIndex = 1; subClassIndex <= cscProject.BaseClasses.Count; subClassIndex++)
                {
                    ICscClass cscSubClass = cscProject.BaseClasses[subClassIndex];
                    CscFieldDef fieldDef = cscSubClass.Fields[cscFieldDef.Name];
                    if (fieldDef.IsTrainable(cscProject))
                    {
                        return true;
                    }
                    // The recursion goes from this subclass down to its own subclasses and ends at
                    // classes that have none.
                    if (fieldDef.IsTrainableInClassOrSubClasses(cscProject))
                    {
                        return true;
                    }
                }
            }
            else
            {
                ICscClass owningClass = cscProject.get_ClassByID(cscFieldDef.ClassID);
                for (int subClassIndex = 1; subClassIndex <= owningClass.SubClasses.Count; subClassIndex++)
                {
                    CscClass cscSubClass = owningClass.SubClasses[subClassIndex];
                    CscFieldDef fieldDef = cscSubClass.Fields[cscFieldDef.Name];
                    if (fieldDef.IsTrainable(cscProject))
                    {
                        return true;
                    }
                    if (fieldDef.IsTrainableInClassOrSubClasses(cscProject))
                    {
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Without a project, only a locator set directly on the field is found, and derived fields
        /// yield null.
        /// </summary>
        public static LocatorNameInfo GetLocatorNameInfo(this CscFieldDef cscFieldDef)
        {
            return cscFieldDef.GetLocatorNameInfo(null);
        }

        /// <summary>
        /// Gets the locator name info for the item class.
        /// </summary>
        /// <param name="cscFieldDef">The CSC field definition.</param>
        /// <param name="cscProject">The CSC project.</param>
        /// <returns>LocatorNameInfo with locator name 'name' of the field owned by the class. For derived fields this can return null</returns>
        [SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity", Justification = "Reviewed. Suppression is OK here.")]
        public static LocatorNameInfo GetLocatorNameInfo(this CscFieldDef cscFieldDef, ICscProject cscProject)
        {
            // A locator set on the field itself wins over any inherited one, and LocatorSubField
            // is carried along as given.
            if (!string.IsNullOrEmpty(cscFieldDef.Locator))
            {
                return new LocatorNameInfo(cscFieldDef.Locator, cscFieldDef.LocatorSubField);
            }

            // Only derived fields inherit a locator, so a non-derived field without its own
            // locator has none.
            if (!cscFieldDef.Derived)
            {
                return null;
            }

            if (cscProject == null)
            {
                return null;
            }

            // For a root-class field, the same-named root field is read again and only its own
            // Locator is used; no further inheritance is followed.
            if (cscFieldDef.ClassID == ROOT_CLASS_ID)
            {
                var rootClass = cscProject.RootClass;
                cscFieldDef = rootClass.Fields[cscFieldDef.Name];
                if (!string.IsNullOrEmpty(cscFieldDef.Locator))
                {
                    return new LocatorNameInfo(cscFieldDef.Locator, cscFieldDef.LocatorSubField);
                }
                return null;
            }

            var cscClass = cscProject.get_ClassByID(cscFieldDef.ClassID);
            // A derived field climbs to the same-named field in the parent class and repeats these
            // steps there. A chain of derived fields therefore ends at the first ancestor field
            // that names a locator, or at a non-derived one, which gives null. For example, a
            // derived field whose parent field has Locator set returns that parent's locator and
            // subfield.
            if (cscClass.ParentClass != null && cscClass.ParentClass.Fields.ItemExists(cscFieldDef.Name))
            {
                var parentFieldDef = cscClass.ParentClass.Fields[cscFieldDef.Name];
                return parentFieldDef.GetLocatorNameInfo(cscProject);
            }

            // A top-level class, one without a parent, falls back to the same-named field of the
            // root class, using only that field's direct Locator.
            if (cscClass.ParentClass == null && cscProject.RootClass.Fields.ItemExists(cscFieldDef.Name))
            {
                var rootFieldDef = cscProject.RootClass.Fields[cscFieldDef.Name];
                if (!string.IsNullOrEmpty(rootFieldDef.Locator))
                {
                    return new LocatorNameInfo(rootFieldDef.Locator, rootFieldDef.LocatorSubField);
                }
            }
            return null;
        }

        [SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity", Justification = "Reviewed. Suppression is OK here.")]
        public static bool IsCharacterInfoSupportedForLocator(this CscFieldDef cscFieldDef, ICscProject cscProject)
        {
            // Character info is never reported for root-class fields.
            if (cscFieldDef.ClassID == ROOT_CLASS_ID)
            {
                return false;
            }

            // GetLocator returns only the name, and both null and an empty string end with false
            // here.
            string locatorName = cscFieldDef.GetLocator(cscProject);
            if (string.IsNullOrEmpty(locatorName))
            {
                return false;
            }

            var owningClass = cscProject.get_ClassByID(cscFieldDef.ClassID);
            // GetLocatorDef returns null when the owning class has no locator by that name.
            var locatorDef = owningClass.GetLocatorDef(locatorName);
            if (locatorDef == null)
            {
                return false;
            }
            // The check runs on the resolved definition, so a locator whose definition sits in the
            // root class is rejected.
            locatorDef = locatorDef.GetDefinition();
            if (locatorDef.ClassID == ROOT_CLASS_ID)
            {
                return false;
            }

            var locatorMethod = locatorDef.LocatorMethod;
            if (locatorMethod == null)
            {
                return false;
            }

            return locatorMethod.SupportCharacterInfo();
        }

        /// <summary>
        /// Follows the same inheritance path as GetLocatorNameInfo but returns only the locator
        /// name. It returns null for a non-derived field without a locator, or when the parent
        /// class lacks the field. It returns an empty string for a derived root-class field, or for
        /// a derived field of a class without a parent; in those cases GetLocatorNameInfo would
        /// consult the root class instead.
        /// </summary>
        private static string GetLocator(this CscFieldDef cscFieldDef, ICscProject cscProject)
        {
            if (!string.IsNullOrEmpty(cscFieldDef.Locator))
            {
                return cscFieldDef.Locator;
            }

            if (!cscFieldDef.Derived)
            {
                return null;
            }

            if (cscFieldDef.ClassID == ROOT_CLASS_ID)
            {
                return string.Empty;
            }

            var cscClass = cscProject.get_ClassByID(cscFieldDef.ClassID);
            var parentClass = cscClass.ParentClass;
            if (parentClass != null && parentClass.Fields.ItemExists(cscFieldDef.Name))
            {
                var parentFieldDef = parentClass.Fields[cscFieldDef.Name];
                return parentFieldDef.GetLocator(cscProject);
            }

            if (cscClass.ParentClass == null)
            {
                return string.Empty;
            }

            return null;
        }

        /// <summary>
        /// Gets the item trainable extraction method.
        /// </summary>
        public static ICscTrainableExtractionMethod GetTrainableExtractionMethod(this CscFieldDef cscFieldDef, ICscProject cscProject)
        {
            // Only the first trainable extraction method is returned, and null when there is none.
            var tems = cscFieldDef.GetTrainableExtractionMethods(cscProject);
            if (tems.Count <= 0)
            {
                return null;
            }
            return tems[0];
        }

        public static List<ICscTrainableExtractionMethod> GetTrainableExtractionMethods(this CscFieldDef cscFieldDef, ICscProject cscProject)
        {
            var tems = new List<ICscTrainableExtractionMethod>();

            // Extract the locator name from the layout class and locator and then get the locator method.
            var locatorNameInfo = cscFieldDef.GetLocatorNameInfo(cscProject);
            // An empty list, not null, is returned when no locator name can be resolved.
            if (locatorNameInfo == null || string.IsNullOrEmpty(locatorNameInfo.Name))
            {
                return tems;
            }

            // Here table output comes from the field type being cnTable, not from TableModelName
            // as in IsTrainable.
            bool hasTableOutput = cscFieldDef.FieldType == CscExtractionFieldType.cnTable;
            var owningClass = cscProject.get_ClassByID(cscFieldDef.ClassID);
            var trainableLocatorNameInfos = owningClass.GetTrainableLocatorNameInfos(locatorNameInfo, hasTableOutput);
            if (trainableLocatorNameInfos.Count == 0)
            {
                return tems;
            }

            foreach (var trainableLocatorNameInfo in trainableLocatorNameInfos)
            {
                CscLocatorDef locatorDef;
                // Each trainable locator must exist among the owning class's locators; a missing
                // one throws rather than being skipped.
                if (owningClass.Locators.ItemExists(trainableLocatorNameInfo.Name))
                {
                    locatorDef = owningClass.Locators[trainableLocatorNameInfo.Name];
                }
                else
                {
                    throw new System.Exception("Internal error 12");
                }

                // The as cast yields null for a locator method that does not implement
                // ICscTrainableExtractionMethod, so the list can hold null entries.
                tems.Add(locatorDef.LocatorMethod as ICscTrainableExtractionMethod);
            }
            return tems;
        }
    }
}
