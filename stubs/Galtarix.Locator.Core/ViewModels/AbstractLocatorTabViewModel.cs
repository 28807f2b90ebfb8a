// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the base of
// a tab of a locator dialog, whose settings read and write the locator.
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Reflection;
using System.Runtime.CompilerServices;
using Galtarix.Locator.Core.Attributes;

namespace Galtarix.Locator.Core.ViewModels
{
    /// <summary>
    /// A tab of a locator dialog: its name, the text shown on it and its help topic. A setting changed through
    /// SetValue is notified and validated, and one marked [TriggerModifiedAction] calls the modified action.
    /// </summary>
    public abstract class AbstractLocatorTabViewModel : AbstractBaseViewModel
    {
        protected AbstractLocatorTabViewModel(Action modifiedAction)
        {
            Modified = modifiedAction;
        }

        public abstract string Name { get; }

        public abstract string DisplayName { get; }

        public abstract int TopicId { get; }

        /// <summary>
        /// Tells the dialog's host that the locator has changed.
        /// </summary>
        public Action Modified { get; }

        /// <summary>
        /// Writes a value to the property of the target (the locator) that the expression names, when it differs.
        /// </summary>
        protected bool SetValue<TTarget, TValue>(TTarget target, Expression<Func<TTarget, TValue>> property, TValue value, [CallerMemberName] string propertyName = null)
        {
            var member = (PropertyInfo)((MemberExpression)property.Body).Member;
            if (EqualityComparer<TValue>.Default.Equals((TValue)member.GetValue(target), value))
            {
                return false;
            }

            member.SetValue(target, value);
            Changed(propertyName);
            return true;
        }

        /// <summary>
        /// Keeps a value that the tab holds itself, when it differs.
        /// </summary>
        protected bool SetValue<T>(ref T field, T value, [CallerMemberName] string propertyName = null)
        {
            if (EqualityComparer<T>.Default.Equals(field, value))
            {
                return false;
            }

            field = value;
            Changed(propertyName);
            return true;
        }

        private void Changed(string propertyName)
        {
            OnPropertyChanged(propertyName);
            Validate();
            var property = GetType().GetProperty(propertyName);
            if (property != null && property.IsDefined(typeof(TriggerModifiedActionAttribute), true))
            {
                Modified?.Invoke();
            }
        }
    }
}
