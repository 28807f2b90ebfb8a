/*
 * Extension helpers for walking object graphs: climbing a document's folder chain, flattening a
 * tree depth-first, enumerating indexable objects by reflection, and finding a typed WPF visual
 * ancestor. The enumerating helpers are iterators, so none of their code runs until the result is
 * enumerated.
 */
namespace Galtarix.DocumentReview
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Media;

    public static class CascadeLinqExtensions
    {
        /// <summary>
        /// Follows ParentFolder links until null and returns the last folder reached. For example,
        /// a document in F2 whose parent is F1, where F1 has no parent, yields F1. A document with
        /// no parent folder yields null.
        /// </summary>
        public static Galtarix.Cascade.XDoc.CscXFolder Root(this Galtarix.Cascade.XDoc.CscXDocInfo xinfo)
        {
            Galtarix.Cascade.XDoc.CscXFolder folder = xinfo.ParentFolder;

            for (Galtarix.Cascade.XDoc.CscXFolder parentFolder = xinfo.ParentFolder; parentFolder != null; parentFolder = parentFolder.ParentFolder)
                folder = parentFolder;

            return folder;
        }


        /// <summary>
        /// Yields depth-first in pre-order, each item before its descendants. So A with children B
        /// (whose child is D) and C gives A, B, D, C. A null from fnRecurse marks a leaf.
        /// </summary>
        public static IEnumerable<TItem> Traverse<TItem>(this IEnumerable<TItem> source, Func<TItem, IEnumerable<TItem>> fnRecurse)
        {
            foreach (TItem item in source)
            {
                yield return item;

                IEnumerable<TItem> child = fnRecurse(item);
                if (child != null)
                {
                    foreach (TItem childitem in child.Traverse(fnRecurse))
                        yield return childitem;
                }
            }
        }


        public static IEnumerable<TItem> Each<TItem, TCollection>(this TCollection parent)
        {
            return Each<TItem, TCollection>(parent, "Count");
        }

        /// <summary>
        /// countProperty must be a plain member access such as x =&gt; x.Count, or the cast of its
        /// body fails. The count is read by that name from the runtime type, and selector runs for
        /// indexes 0 to count - 1.
        /// </summary>
        public static IEnumerable<Tret> Each<Tret, TItem>(this TItem parent,
            System.Linq.Expressions.Expression<Func<TItem, int>> countProperty,
            System.Linq.Expressions.Expression<Func<TItem, int, Tret>> selector)
        {
            int count = (int)parent.GetType()
                .GetProperty(((System.Linq.Expressions.MemberExpression)countProperty.Body).Member.Name)
                .GetValue(parent, null);
            for (int i = 0; i < count; i++)
                yield return selector.Compile()(parent, i);
        }

        /// <summary>
        /// The runtime type needs exactly one default member, used as the indexer, and an int
        /// property named countProperty. Any lookup failure surfaces as InvalidOperationException
        /// on the first MoveNext, not at the call.
        /// </summary>
        public static IEnumerable<TItem> Each<TItem, TCollection>(this TCollection parent, string countProperty)
        {
            int count = -1;
            PropertyInfo member;
            try
            {
                Type parentType = parent.GetType();
                var members = parentType.GetDefaultMembers();
                if (members.Length != 1)
                    throw new Exception("No default members are available, or more than one default member.");

                member = (PropertyInfo)members[0];
                count = (int)parentType.GetProperty(countProperty).GetValue(parent, null);
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException("Cannot iterate this object. Maybe there is no Count property.", ex);
            }

            if (member == default(PropertyInfo))
                throw new InvalidOperationException("No default indexer.");

            for (int i = 0; i < count; i++)
            {
                yield return (TItem)member.GetValue(parent, new object[] { i });
            }
        }

        /// <summary>
        /// The search starts at the parent, so obj itself is never returned; the result is null
        /// once the tree root is passed.
        /// </summary>
        public static T FindVisualAncestor<T>(DependencyObject obj)
            where T : DependencyObject
        {
            while (obj != null)
            {
                obj = VisualTreeHelper.GetParent(obj);
                var target = obj as T;
                if (target != null)
                    return target;
            }

            return default(T);
        }
    }
}
