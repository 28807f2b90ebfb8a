using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Galtarix.Shared.WPF;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Base of the nodes of a document set's tree (folders, documents, pages): bindable, with a
    /// tag, the cut and copied marks, and the recursive property test and set over the subtree.
    /// </summary>
    public abstract class BatchTreeItem : Notifier, IBatchTreeItem
    {
        public abstract ICollection<IBatchTreeItem> GetChildNodes();

        public object Tag { get; set; }

        public bool IsCut
        {
            get { return GetValue(() => IsCut); }
            set { SetValue(() => IsCut, value); }
        }

        public bool IsCopied
        {
            get { return GetValue(() => IsCopied); }
            set { SetValue(() => IsCopied, value); }
        }

        public bool RecursiveAnyPropertyEquals<TProperty>(Expression<Func<TProperty>> propertyLambda, TProperty value)
        {
            var name = ((MemberExpression)propertyLambda.Body).Member.Name;
            foreach (var child in GetChildNodes())
            {
                if (Equals(child.GetType().GetProperty(name)?.GetValue(child), value) || child.RecursiveAnyPropertyEquals(propertyLambda, value))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Sets the property that the lambda names on this item and on every item below it.
        /// </summary>
        public void RecursiveSetProperty<TProperty>(Expression<Func<TProperty>> propertyLambda, TProperty value)
        {
            var name = ((MemberExpression)propertyLambda.Body).Member.Name;
            GetType().GetProperty(name)?.SetValue(this, value);
            foreach (var child in GetChildNodes())
            {
                child.RecursiveSetProperty(propertyLambda, value);
            }
        }
    }
}
