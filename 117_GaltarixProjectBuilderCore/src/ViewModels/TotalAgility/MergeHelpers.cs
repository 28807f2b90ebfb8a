using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.Project;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility
{
    /// <summary>
    /// Lookups that MergeableItem uses to compare the classes of two projects by GUID, and the
    /// engine's indexed collections as lists.
    /// </summary>
    public static class MergeHelpers
    {
        /// <summary>
        /// The items of an engine collection, taken by index from 0 to Count - 1 with the given
        /// getter. Count is the collection interface's own (each engine collection declares it).
        /// </summary>
        public static List<TItem> ToList<TCollection, TItem>(this TCollection collection, Func<TCollection, int, TItem> getItem)
        {
            var countProperty = new[] { typeof(TCollection) }.Concat(typeof(TCollection).GetInterfaces())
                .Select(type => type.GetProperty("Count"))
                .First(property => property != null);
            int count = (int)countProperty.GetValue(collection);
            var items = new List<TItem>(count);
            for (int i = 0; i < count; i++)
            {
                items.Add(getItem(collection, i));
            }

            return items;
        }

        /// <summary>
        /// Every class of the project, the project class included.
        /// </summary>
        public static IEnumerable<CscClass> GetClasses(ICscProject project)
        {
            for (int i = 0; i < project.ClassCount; i++)
            {
                yield return project.get_ClassByIndex(i);
            }
        }

        /// <summary>
        /// The classes of src that dest holds too (a class with the same GUID).
        /// </summary>
        public static IEnumerable<CscClass> GetMatchingSrcClasses(ICscProject dest, ICscProject src)
        {
            var destGuids = GetClasses(dest).Select(c => new Guid(c.GUID)).ToList();
            return GetClasses(src).Where(c => destGuids.Contains(new Guid(c.GUID)));
        }

        /// <summary>
        /// The class of the project with the given GUID, or null.
        /// </summary>
        public static CscClass ClassByGuid(ICscProject project, Guid guid)
        {
            return GetClasses(project).FirstOrDefault(c => new Guid(c.GUID) == guid);
        }

        /// <summary>
        /// The field group of the class with the given GUID, or null.
        /// </summary>
        public static CscFieldGroup FieldGroupByGuid(ICscClass cscClass, Guid guid)
        {
            return cscClass.FieldGroups.ToList((d, i) => d[i]).FirstOrDefault(fg => new Guid(fg.GUID) == guid);
        }
    }
}
