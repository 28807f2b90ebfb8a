using Galtarix.Cascade.Project;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Extension helpers over the COM class model; collections here mix 0-based and 1-based
    /// indexing, so each loop keeps the base its accessor expects.
    /// </summary>
    public static class CscClassExtensions
    {
        /// <summary>
        /// Class ID 0 marks the project (root) class; other extension classes compare against this
        /// value.
        /// </summary>
        public const int ROOT_CLASS_ID = 0;

        /// <summary>
        /// Gets a value indicating whether [this is the project class] (the class with ID = 0).
        /// </summary>
        /// <value><c>true</c> if this is the project class; otherwise, <c>false</c>.</value>
        public static bool IsProjectClass(this ICscClass cscClass)
        {
            return cscClass.ClassID == ROOT_CLASS_ID;
        }

        /// <summary>
        /// Gets the locator for this class or null if the locator doesn't exist.
        /// </summary>
        /// <param name="locatorName"></param>
        /// <returns></returns>
        public static CscLocatorDef GetLocatorDef(this ICscClass cscClass, string locatorName)
        {
            // The existence check comes first so that a missing locator yields null instead of
            // whatever the indexer does for an unknown name.
            if (!cscClass.Locators.ItemExists(locatorName))
            {
                return null;
            }
            return cscClass.Locators[locatorName];
        }

        /// <summary>
        /// Gets the field definition [item name].
        /// </summary>
        /// <param name="cscClass">The CSC class.</param>
        /// <param name="fieldDefName">Name of the item.</param>
        /// <returns></returns>
        public static CscFieldDef GetFieldDef(this ICscClass cscClass, string fieldDefName)
        {
            // A name that is not defined on this class returns null, so callers must handle a
            // missing field.
            if (!cscClass.Fields.ItemExists(fieldDefName))
            {
                return null;
            }
            return cscClass.Fields.get_ItemByName(fieldDefName);
        }

        /// <summary>
        /// Collects the names of this class and every class below it, depth first, parent before
        /// children; empty names are skipped.
        /// </summary>
        public static IList<string> GetClassNamesForClassAndSubClasses(this ICscClass cscClass, ICscProject cscProject)
        {
            return GetAttributesForClassAndSubClasses(cscClass, cscProject, @class => @class.Name).ToList();
        }

        /// <summary>
        /// Gets the attribute values for specified class and subclasses.
        /// </summary>
        /// <typeparam name="T">type of the attribute values</typeparam>
        /// <param name="cscClass">The CSC class.</param>
        /// <param name="cscProject">The CSC project.</param>
        /// <param name="getAttributeValueFunc">The func that gets the attribute value for the class item.</param>
        /// <returns></returns>
        public static IEnumerable<T> GetAttributesForClassAndSubClasses<T>(this ICscClass cscClass, ICscProject cscProject, Func<ICscClass, T> getAttributeValueFunc)
        {
            // Depth-first, pre-order walk: the value of a class is added before the values of its
            // subtrees.
            List<T> result = new List<T>();
            T value = getAttributeValueFunc(cscClass);
            // Null, empty strings and default values (for example 0 for int or false for bool) are
            // left out, so a zero class ID never appears in the result.
            if (!value.IsNullOrEmpty())
            {
                result.Add(value);
            }
            // The project class reaches its children through BaseClasses rather than SubClasses,
            // so the root needs its own branch.
            if (cscClass.IsProjectClass())
            {
                // BaseClasses is indexed from 1 to Count inclusive.
                for (int classIndex = 1; classIndex <= cscProject.BaseClasses.Count; classIndex++)
                {
                    CscClass cscBaseClass = cscProject.BaseClasses[classIndex];
                    result.AddRange(GetAttributesForClassAndSubClasses(cscBaseClass, cscProject, getAttributeValueFunc));
                }
            }
            else
            {
                // SubClasses is also indexed from 1 to Count inclusive.
                for (int classIndex = 1; classIndex <= cscClass.SubClasses.Count; classIndex++)
                {
                    CscClass cscSubClass = cscClass.SubClasses[classIndex];
                    result.AddRange(GetAttributesForClassAndSubClasses(cscSubClass, cscProject, getAttributeValueFunc));
                }
            }
            return result;
        }

        /// <summary>
        /// Treats null, an empty string or the default value of T as empty. For value types this
        /// means 0 and false count as empty too.
        /// </summary>
        private static bool IsNullOrEmpty<T>(this T value)
        {
            // Strings are handled on their own so that "" counts as empty and not only null.
            if (typeof(T) == typeof(String))
            {
                return string.IsNullOrEmpty(value as String);
            }
            if (value != null)
            {
                return value.Equals(default(T));
            }
            return true;
        }

        /// <summary>
        /// Gets the trainable layout locator name infos for the specified locator name info
        /// </summary>
        /// <param name="cscClass">the class containing the locator (this class or a containing class).</param>
        /// <param name="locatorNameInfo">The locator name info.</param>
        /// <param name="locatorHasTableOutput">Indicates if the locator has table output or not.</param>
        /// <returns>List of locator name info where = <see cref="LocatorNameInfo"/> is of form: layoutClass.locatorName, where locator name can be for example AllText, Field:name, Table:name, or ConnectedComponent:name. If the Locator is of another type then an empty list is returned.</returns>
        public static List<LocatorNameInfo> GetTrainableLocatorNameInfos(this ICscClass cscClass, LocatorNameInfo locatorNameInfo, bool locatorHasTableOutput)
        {
            List<LocatorNameInfo> layoutLocatorNameInfos = new List<LocatorNameInfo>();

            // Each returned entry has the form "class.locator", for example "Invoice.AllText".
            string[] layoutLocatorNamess = cscClass.get_TrainableLocatorNameInfos(locatorNameInfo.Name, locatorNameInfo.SubFieldName, locatorHasTableOutput);
            foreach (string layoutLocatorName in layoutLocatorNamess)
            {
                // Only the first two dot-separated parts are used. A name with fewer than two
                // parts throws IndexOutOfRange, and any parts after the second are dropped.
                string[] split = layoutLocatorName.Split('.');
                string outputClassName = split[0];
                string outputLocatorName = split[1];
                layoutLocatorNameInfos.Add(new LocatorNameInfo(outputClassName, outputLocatorName));
            }

            return layoutLocatorNameInfos;
        }

        /// <summary>
        /// Creates a dictionary with contents [TrainableLocatorNameInfoToFieldNameMappings] in cscClass
        /// </summary>
        /// <param name="cscClass">The class to fetch mapping information from</param>
        /// <returns>
        /// Dictionary with trainable locator name info (can be parsed from TrainableLocatorNameInfoToFieldNameMappings).
        /// The dictionary is empty if cscClass is null. The dictionary key is a string in the form [Class name].[locator name], and the value is the name of a field in that locator.
        /// </returns>
        public static Dictionary<LocatorNameInfo, string> CreateTrainableLocatorNameInfoToFieldNameMappings(this ICscClass cscClass)
        {
            Dictionary<LocatorNameInfo, string> locatorNameInfo2FieldName = new Dictionary<LocatorNameInfo, string>();
            if (cscClass != null)
            {
                // Each mapping has the form "class.locator.field", for example
                // "Invoice.AllText.Total" maps to the key (Invoice, AllText) and the value Total.
                string[] mappings = cscClass.TrainableLocatorNameInfoToFieldNameMappings;

                foreach (var mapping in mappings)
                {
                    string[] split = mapping.Split('.');
                    string layoutClassName = split[0];
                    string layoutLocatorName = split[1];
                    string fieldName = split[2];

                    // Dictionary.Add throws on a repeated class and locator pair, so each pair
                    // must appear only once in the mappings.
                    locatorNameInfo2FieldName.Add(new LocatorNameInfo(layoutClassName, layoutLocatorName), fieldName);
                }
            }
            return locatorNameInfo2FieldName;
        }

        /// <summary>
        /// Determines whether the given class has fields that are trainable
        /// </summary>
        /// <param name="cscClass">the class to check training conditions for</param>
        /// <returns>
        /// true if the class has fields that are trainable, otherwise false
        /// </returns>
        public static bool HasTrainableFields(this ICscClass cscClass, ICscProject cscProject)
        {
            if (cscClass != null)
            {
                // Fields are indexed from 0 here, unlike SubClasses, which start at 1.
                for (int fieldIndex = 0; fieldIndex < cscClass.Fields.Count; fieldIndex++)
                {
                    CscFieldDef cscFieldDef = cscClass.Fields[fieldIndex];

                    // Returns on the first trainable field; the rest are not checked.
                    if (cscFieldDef.IsTrainable(cscProject))
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Returns a value indicating if classification training is enabled or not for the class.
        /// </summary>
        /// <param name="oClassifiedClass">a classified class</param>
        /// <returns><code>true</code> if training is enabled, <code>false</code> otherwise</returns>
        public static bool TrainClassificationEnabled(this ICscClass oClassifiedClass)
        {
            return oClassifiedClass.TrainForContentClassification || oClassifiedClass.TrainForLayoutClassification;
        }

        /// <summary>
        /// Returns a value indicating if online learning is enabled or not for the class.
        /// </summary>
        /// <returns><code>true</code> if online learning is enabled, <code>false</code> otherwise</returns>
        public static bool MonitorClassificationEnabled(this ICscClass oClassifiedClass)
        {
            // Online-learning monitoring counts only when content or layout classification
            // training is also on.
            return oClassifiedClass.TrainClassificationEnabled() && oClassifiedClass.MonitorForClassificationOnlineLearning;
        }

        /// <summary>
        /// Populates the list of trainable extraction methods for a given field name.
        /// </summary>
        /// <param name="curClass">The cur class.</param>
        /// <param name="fieldName">The name of the field to retrieve the trainable extraction method for.</param>
        /// <param name="cscProject">The engine project.</param>
        /// <param name="trainableExtractionMethods">The list that is populated with 0..N trainable extraction methods.</param>
        public static void GetAllTrainableExtractionMethodsForField(this ICscClass curClass, string fieldName, ICscProject cscProject, List<ICscTrainableExtractionMethod> trainableExtractionMethods)
        {
            // Get the trainable extraction method for current class and add to list.
            var cscFieldDef = curClass.Fields.get_ItemByName(fieldName);
            // Appends this class's methods first and then recurses into subclasses with the same
            // list, so the list ends up in pre-order. The field must exist on every subclass for
            // its lookup to succeed.
            var trainableExtractionMethod = cscFieldDef.GetTrainableExtractionMethods(cscProject);

            // Add to the result array, which is populated by reference.
            trainableExtractionMethods.AddRange(trainableExtractionMethod);

            // Get all other trainable extraction methods in sub classes.
            for (int subClassIndex = 1; subClassIndex <= curClass.SubClasses.Count; subClassIndex++)
            {
                curClass.SubClasses[subClassIndex].GetAllTrainableExtractionMethodsForField(fieldName, cscProject, trainableExtractionMethods);
            }
        }

        /// <summary>
        /// Distinct field names of this class and, when isRecursive is set, all of its subclasses,
        /// in first-seen order. The list passed in is filled and returned as well.
        /// </summary>
        public static IEnumerable<string> GetFieldnames(this ICscClass cscClass, bool isRecursive = true, List<string> fieldnames = null)
        {
            List<string> fieldNamesList = fieldnames ?? new List<string>();
            for (int fieldIndex = 0; fieldIndex < cscClass.Fields.Count; fieldIndex++)
            {
                string fieldName = cscClass.Fields.get_ItemByIndex(fieldIndex).Name;
                // Contains is a linear scan, so collecting names costs O(n²) in the total number
                // of fields.
                if (!fieldNamesList.Contains(fieldName))
                {
                    fieldNamesList.Add(fieldName);
                }
            }
            if (!isRecursive)
            {
                return fieldNamesList;
            }
            for (int subClassIndex = 0; subClassIndex < cscClass.SubClasses.Count; subClassIndex++)
            {
                // The loop counts from 0, but SubClasses is read from 1, hence the +1.
                ICscClass subClass = cscClass.SubClasses.get_ItemByIndex(subClassIndex + 1);
                GetFieldnames(subClass, true, fieldNamesList);
            }
            return fieldNamesList;
        }

        public static void ClearScript(this ICscClass current)
        {
            current.ScriptCode = string.Empty;
        }

        public static void SaveScript(this ICscClass current, string path)
        {
            // The project (root) class maps to source type 0 and all other classes map to 1.
            var sourceLevel = current.IsProjectClass() ? "0" : "1";
            var projectSourceType = (eProjectSourceType)int.Parse(sourceLevel);
            ScriptTools.SaveScript(current.ScriptCode, current.Name, projectSourceType, path, () => current.HasScriptCode);
        }

        /// <summary>
        /// Determines whether the specified validation script area has masking areas.
        /// </summary>
        /// <param name="cscClass">The CSC class.</param>
        /// <param name="scriptExecutionInstance">The script execution instance.</param>
        /// <returns></returns>
        public static bool HasMaskingAreas(this ICscClass cscClass, int scriptExecutionInstance)
        {
            // scriptExecutionInstance starts at 1, but ValidationForm is indexed from 0.
            return cscClass.ValidationForm(scriptExecutionInstance - 1).MaskingSettings.MaskedAreas.Count > 0;
        }
    }
}
