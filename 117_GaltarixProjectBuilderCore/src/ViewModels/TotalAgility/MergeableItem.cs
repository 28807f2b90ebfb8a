/*
 * Lists the items an older project holds that the current one lacks, as flat MergeableItem records
 * for a merge. GetMergeableItems runs each static getter in GetFuncs in array order and
 * concatenates their lazy results, passing the current project as dest and the old one as src.
 * Each getter reads one collection from both projects. It yields a record for every src entry that
 * has no dest entry with the same key, which is a name, GUID, GeoID, ID, language name or key
 * depending on the kind. ParentGuid ties class-level records to their owning class or field group.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.Extensions;
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.MergeableItems;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility
{
    /// <summary>
    /// One entry a user may pick when merging. Name and Description are for display, while Guid and
    /// ParentGuid are set only by some getters, so an unset one stays Guid.Empty.
    /// </summary>
    public class MergeableItem
    {
        /// <summary>
        /// The order here is the order of the combined result, so document types come before field
        /// groups and field groups before fields. A getter runs only if it is listed here.
        /// </summary>
        private static readonly Func<ICscProject, ICscProject, IEnumerable<MergeableItem>>[] GetFuncs = new Func
            <ICscProject, ICscProject, IEnumerable<MergeableItem>>[] 
            {
                GetMergableClasses,
                GetMergeableFieldGroups,
                GetMergeableFields,
                GetMergeableLocators, 
                GetMergeableDictionaries,
                GetMergeableDatabases,
                GetMergeableRecognitionProfiles,
                GetMergeableImageCleanupProfiles,
                GetMergeableCountrySettings,  
                GetMergeableValidationMethods,
                GetMergeableFormatters,
                GetMergeableTableModels,
                GetMergeableTableHeaderPacks,
                GetGlobalColumns,
                GetCountrySettings,
                GetConnections,
                GetScriptVariables,
                GetMergeableScript,
            };

        /// <summary>
        /// Tells the consumer which kind of project object the record stands for.
        /// </summary>
        public MergeableItemType Type { get; set; }

        public string Description { get; set; }

        public string Name { get; set; }

        public Guid Guid { get; set; }

        /// <summary>
        /// Owner of the item: the parent class for document types, the containing class for field
        /// groups, locators and class scripts, and the field group for fields. It stays empty for
        /// project-wide kinds and for a class with no parent.
        /// </summary>
        public Guid ParentGuid { get; set; }

        public Action MergeAction { get; set; }

        /// <summary>
        /// Country settings are matched on GeoID, and both Name and Description show that GeoID.
        /// </summary>
        private static IEnumerable<MergeableItem> GetCountrySettings(ICscProject dest, ICscProject src)
        {
            // Both lists are built when enumeration first reaches this getter, not when
            // GetMergeableItems is called.
            var destCountrySettings = dest.CountrySettings.ToList((d,i) => d.get_ItemByIndex(i));
            var srcCountrySettings = src.CountrySettings.ToList((d,i) => d.get_ItemByIndex(i));

            foreach (var countrySetting in srcCountrySettings)
            {
                // Any rescans the dest list for each src entry, so cost grows with the product of
                // the two counts. Duplicate src entries each yield their own item, since they are
                // only compared with dest.
                if (destCountrySettings.Any(f => f.GeoID == countrySetting.GeoID))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.CountrySetting,
                    Name = string.Format("Country setting: {0}", countrySetting.GeoID),
                    Description = string.Format("Country setting: {0}", countrySetting.GeoID),
                };
            }
        }

        /// <summary>
        /// Connections match on Name with ordinal, case-sensitive string equality, so "Main" and
        /// "main" count as different. The description carries the source connection string.
        /// </summary>
        private static IEnumerable<MergeableItem> GetConnections(ICscProject dest, ICscProject src)
        {
            var destConnections = dest.Connections.ToList((d,i) => d[i]);
            var srcConnections = src.Connections.ToList((d,i) => d[i]);

            foreach (var connection in srcConnections)
            {
                if (destConnections.Any(f => f.Name == connection.Name))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.Connection,
                    Name = connection.Name,
                    Description = "Connection: " + connection.ConnectionString
                };
            }
        }

        /// <summary>
        /// Script variables match on Key, which also becomes the item Name.
        /// </summary>
        private static IEnumerable<MergeableItem> GetScriptVariables(ICscProject dest, ICscProject src)
        {
            var destScriptVariables = dest.ScriptVariables.ToList((d,i) => d.get_ItemByIndex(i));
            var srcScriptVariables = src.ScriptVariables.ToList((d,i) => d.get_ItemByIndex(i));

            foreach (var scriptVariable in srcScriptVariables)
            {
                if (destScriptVariables.Any(f => f.Key == scriptVariable.Key))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.ScriptVariable,
                    Name = scriptVariable.Key,
                    Description = "Script Variable"
                };
            }
        }

        /// <summary>
        /// Yields the user-editable part of the project script and of each class script, taken as
        /// the text after a marker line. No Guid is set, and class entries carry the class GUID as
        /// ParentGuid.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergeableScript(ICscProject dest, ICscProject src)
        {
            if (src.HasScriptCode)
            {
                var srcScriptCode = src.ScriptCode;
                // Splitting with None keeps empty pieces, so "Header' Modify script only below
                // this line!Body" gives ["Header", "Body"] and Description "Body". If the marker
                // appears twice, only the text between the two markers is taken.
                var srcScriptSplit = srcScriptCode.Split(new[] 
                {
                    "' Modify script only below this line!"
                }, StringSplitOptions.None);

                // A script without the marker splits into a single piece and yields nothing.
                if (srcScriptSplit.Length >= 2)
                {
                    yield return new MergeableItem
                    {
                        Type = MergeableItemType.Script,
                        Name = "Project Script",
                        Description = srcScriptSplit[1],
                    };
                }
            }

            foreach (var srcClass in MergeHelpers.GetMatchingSrcClasses(dest, src))
            {
                // Each GUID string must parse as a Guid, otherwise the Guid constructor throws
                // FormatException and enumeration stops.
                var guid = new Guid(srcClass.GUID);
                if (srcClass.HasScriptCode)
                {
                    var srcScriptCode = srcClass.ScriptCode;
                    // Class scripts use a different marker from the project script but follow the
                    // same piece-1 rule. A class without the marker is skipped by continue, which
                    // does not end the loop.
                    var srcScriptSplit = srcScriptCode.Split(new[] { "Add script below this line" }, StringSplitOptions.None);

                    if (srcScriptSplit.Length < 2)
                        continue;
                        
                    yield return new MergeableItem
                    {
                        Type = MergeableItemType.Script,
                        Name = "Class Script",
                        Description = srcScriptSplit[1],
                        ParentGuid = guid
                    };
                }
            }
        }

        /// <summary>
        /// Global columns are matched on ID but shown by DisplayName, so two columns with the same
        /// display name and different IDs both appear.
        /// </summary>
        private static IEnumerable<MergeableItem> GetGlobalColumns(ICscProject dest, ICscProject src)
        {
            var destGlobalColumns = dest.GlobalColumns.ToList((d,i) => d.get_ItemByIndex(i));
            var srcGlobalColumns = src.GlobalColumns.ToList((d,i) => d.get_ItemByIndex(i));

            foreach (var globalColumn in srcGlobalColumns)
            {
                if (destGlobalColumns.Any(f => f.ID == globalColumn.ID))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.GlobalColumn,
                    Name = globalColumn.DisplayName,
                    Description = "Global Column"
                };
            }
        }

        /// <summary>
        /// Reads LanguagePackages and matches them by LanguageName, which also names the item.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergeableTableHeaderPacks(ICscProject dest, ICscProject src)
        {
            var destHeaderPacks = dest.LanguagePackages.ToList((d,i) => d[i]);
            var srcHeaderPacks = src.LanguagePackages.ToList((d,i) => d[i]);

            foreach (var headerPack in srcHeaderPacks)
            {
                if (destHeaderPacks.Any(f => f.LanguageName == headerPack.LanguageName))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.TableHeaderPack,
                    Name = headerPack.LanguageName,
                    Description = "Table Header Pack"
                };
            }
        }

        /// <summary>
        /// Table models, like the other name-matched kinds below, are compared only by Name. A
        /// same-named model with different content in dest is not offered.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergeableTableModels(ICscProject dest, ICscProject src)
        {
            var destTableModels = dest.TableModels.ToList((d,i) => d[i]);
            var srcTableModels = src.TableModels.ToList((d,i) => d[i]);

            foreach (var tmod in srcTableModels)
            {
                if (destTableModels.Any(d => d.Name == tmod.Name))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.TableModel,
                    Name = tmod.Name,
                    Description = "Table Model"
                };
            }
        }

        private static IEnumerable<MergeableItem> GetMergeableFormatters(ICscProject dest, ICscProject src)
        {
            var destFormatters = dest.FieldFormatters.ToList((d,i) => d[i]);
            var srcFormatters = src.FieldFormatters.ToList((d,i) => d[i]);

            foreach (var formatter in srcFormatters)
            {
                if (destFormatters.Any(f => f.Name == formatter.Name))
                    continue;

                yield return new MergeableItem
                 {
                     Type = MergeableItemType.Formatter,
                     Name = formatter.Name,
                     Description = "Formatter"
                 };
            }
        }

        private static IEnumerable<MergeableItem> GetMergeableValidationMethods(ICscProject dest, ICscProject src)
        {
            var destValidationMethods = dest.ValidationMethods.ToList((d,i) => d[i]);
            var srcValidationMethods = src.ValidationMethods.ToList((d,i) => d[i]);

            foreach (var validationMethod in srcValidationMethods)
            {
                if (destValidationMethods.Any(f => f.Name == validationMethod.Name))
                    continue;

                yield return new MergeableItem
                 {
                     Type = MergeableItemType.ValidationMethod,
                     Name = validationMethod.Name,
                     Description = "Validation Method"
                 };
            }
        }

        private static IEnumerable<MergeableItem> GetMergeableCountrySettings(ICscProject dest, ICscProject src)
        {
            yield break;
        }

        private static IEnumerable<MergeableItem> GetMergeableImageCleanupProfiles(ICscProject dest, ICscProject src)
        {
            var destImageCleanupProfiles = dest.ImageCleanupProfiles.ToList((d,i) => d[i]);
            var srcImageCleanupProfiles = src.ImageCleanupProfiles.ToList((d,i) => d[i]);

            foreach (var iprof in srcImageCleanupProfiles)
            {
                if (destImageCleanupProfiles.Any(d => d.Name == iprof.Name))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.ImageCleanupProfile,
                    Name = iprof.Name,
                    Description = "Image Cleanup Profile"
                };
            }
        }

        private static IEnumerable<MergeableItem> GetMergeableRecognitionProfiles(ICscProject dest, ICscProject src)
        {
            var destRecognitionProfiles = dest.RecogProfiles.ToList((d,i) => d[i]);
            var srcRecognitionProfiles = src.RecogProfiles.ToList((d,i) => d[i]);

            foreach (var rprof in srcRecognitionProfiles)
            {
                if (destRecognitionProfiles.Any(d => d.Name == rprof.Name))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.RecognitionProfile,
                    Name = rprof.Name,
                    Description = "Recognition Profile"
                };
            }
        }

        private static IEnumerable<MergeableItem> GetMergeableDatabases(ICscProject dest, ICscProject src)
        {
            var destDatabases = dest.Databases.ToList((d,i) => d[i]);
            var srcDatabases = src.Databases.ToList((d,i) => d[i]);

            foreach (var db in srcDatabases)
            {
                if (destDatabases.Any(d => d.Name == db.Name))
                    continue;

                yield return new MergeableItem
                 {
                     Type = MergeableItemType.Database,
                     Name = db.Name,
                     Description = "Database"
                 };
            }
        }

        private static IEnumerable<MergeableItem> GetMergeableDictionaries(ICscProject dest, ICscProject src)
        {
            var destDictionaries = dest.Dictionaries.ToList((d,i) => d[i]);
            var srcDictionaries = src.Dictionaries.ToList((d,i) => d[i]);

            foreach (var dict in srcDictionaries)
            {
                if (destDictionaries.Any(d => d.Name == dict.Name))
                    continue;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.Dictionary,
                    Name = dict.Name,
                    Description = "Dictionary"
                };
            }
        }

        /// <summary>
        /// Skips locators flagged Derived, and those whose name already exists in the dest class
        /// with the same GUID.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergeableLocators(ICscProject dest, ICscProject src)
        {
            foreach (var srcClass in MergeHelpers.GetMatchingSrcClasses(dest, src))
            {
                var guid = new Guid(srcClass.GUID);
                var destClass = MergeHelpers.ClassByGuid(dest, guid);
                // Names are collected once per class, so each src locator is checked against this
                // list instead of reloading the dest locators.
                var destLocatorNames = destClass.Locators.ToList((d,i) => d[i]).Select(loc => loc.Name).ToList();

                foreach (var locator in srcClass.Locators.ToList((d,i) => d[i]))
                {
                    if (locator.Derived || destLocatorNames.Contains(locator.Name))
                        continue;

                    yield return new MergeableItem
                    {
                        Type = MergeableItemType.Locator,
                        Description = string.Format("Locator: {0}; class: {1}", locator.Name, srcClass.Name),
                        Name = locator.Name,
                        ParentGuid = guid,
                    };
                }
            }
        }

        /// <summary>
        /// Offers fields missing from field groups whose GUID exists in both the src and dest
        /// class. Fields of groups absent from dest belong to GetMergeableFieldGroups, which offers
        /// the whole group.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergeableFields(ICscProject dest, ICscProject src)
        {
            foreach (var srcClass in MergeHelpers.GetMatchingSrcClasses(dest, src))
            {
                var guid = new Guid(srcClass.GUID);
                var destClass = MergeHelpers.ClassByGuid(dest, guid);
                var destFieldGroupGuids = destClass.FieldGroups.ToList((d,i) => d[i]).Select(fg => new Guid(fg.GUID)).ToList();

                foreach (var fieldGroup in srcClass.FieldGroups.ToList((d,i) => d[i]))
                {
                    // Derived groups are skipped here, just as in GetMergeableFieldGroups, so
                    // their fields are not offered.
                    if (fieldGroup.IsDerived)
                        continue;

                    var fieldGroupGuid = new Guid(fieldGroup.GUID);

                    // This is the opposite test from GetMergeableFieldGroups: only groups already
                    // in dest are searched for missing fields.
                    if (!destFieldGroupGuids.Contains(fieldGroupGuid))
                        continue;

                    var destFieldGroup = MergeHelpers.FieldGroupByGuid(destClass, fieldGroupGuid);
                    var destFieldGuids =
                        destFieldGroup.ToList((d,i) => d.get_Field(i)).Select(f => new Guid(f.GUID)).ToList();

                    foreach (var field in fieldGroup.ToList((d,i) => d.get_Field(i)))
                    {
                        if (field.Derived)
                            continue;

                        // Fields match by GUID, not name. A renamed field with the same GUID is
                        // not offered, while a same-named field with a new GUID is.
                        var fieldGuid = new Guid(field.GUID);

                        if (destFieldGuids.Contains(fieldGuid))
                            continue;

                        // Description uses the dest group's name, which can differ from the src
                        // group's name for the same GUID.
                        yield return new MergeableItem
                        {
                            Type = MergeableItemType.Field,
                            Description = string.Format("Field: {0}; field group: {1}", field.Name, destFieldGroup.Name),
                            Name = field.Name,
                            Guid = fieldGuid,
                            ParentGuid = fieldGroupGuid,
                        };
                    }
                }
            }
        }

        /// <summary>
        /// Yields src field groups whose GUID is missing from the dest class with the same GUID,
        /// with that class GUID as ParentGuid.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergeableFieldGroups(ICscProject dest, ICscProject src)
        {
            foreach (var srcClass in MergeHelpers.GetMatchingSrcClasses(dest, src))
            {
                var guid = new Guid(srcClass.GUID);
                var destClass = MergeHelpers.ClassByGuid(dest, guid);
                var destFieldGroupGuids = destClass.FieldGroups.ToList((d,i) => d[i]).Select(fg => new Guid(fg.GUID)).ToList();

                foreach (var fieldGroup in srcClass.FieldGroups.ToList((d,i) => d[i]))
                {
                    if (fieldGroup.IsDerived)
                        continue;

                    var fieldGroupGuid = new Guid(fieldGroup.GUID);

                    if (destFieldGroupGuids.Contains(fieldGroupGuid))
                        continue;

                    yield return new MergeableItem
                    {
                        Type = MergeableItemType.FieldGroup,
                        Description = string.Format("Field Group: {0}; class: {1}", fieldGroup.Name, srcClass.Name),
                        Name = fieldGroup.Name,
                        ParentGuid = guid,
                    };
                }
            }
        }

        /// <summary>
        /// Offers src document types whose GUID is absent from dest, skipping the project class
        /// itself.
        /// </summary>
        private static IEnumerable<MergeableItem> GetMergableClasses(ICscProject dest, ICscProject src)
        {
            var destClassGuids = MergeHelpers.GetClasses(dest).Select(destClass => new Guid(destClass.GUID)).ToList();

            foreach (var srcClass in MergeHelpers.GetClasses(src))
            {
                var guid = new Guid(srcClass.GUID);
                
                if (destClassGuids.Contains(guid))
                    continue;

                if (srcClass.IsProjectClass())
                    continue;

                var parent = srcClass.ParentClass;

                yield return new MergeableItem
                {
                    Type = MergeableItemType.Class,
                    Description = string.Format("Document type: {0}; parent: {1}", srcClass.Name, parent == null || string.IsNullOrEmpty(parent.Name) ? "[ROOT]" : parent.Name),
                    Name = srcClass.Name,
                    Guid = guid,
                    ParentGuid = parent == null ? Guid.Empty : new Guid(parent.GUID),
                };
            }
        }

        /// <summary>Gets mergeable items.</summary>
        /// <param name="currentProject">The current project.</param>
        /// <param name="oldProject">The old project.</param>
        /// <returns>
        ///     List of mergeable items.
        /// </returns>
        public static IEnumerable<MergeableItem> GetMergeableItems(ICscProject currentProject, ICscProject oldProject)
        {
            // SelectMany defers all work, so no project is read until the result is enumerated.
            // Each new enumeration reruns every getter against the projects as they are at that
            // moment. currentProject is passed as dest and oldProject as src, so items come from
            // the old project.
            return GetFuncs.SelectMany(getFunc => getFunc(currentProject, oldProject));
        }
    }
}
