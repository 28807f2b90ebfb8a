// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): the base of
// its view models: change notification and validation by the properties' validation attributes.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;

namespace Galtarix.Locator.Core.ViewModels
{
    /// <summary>
    /// A bindable view model whose properties are checked by their validation attributes; the errors are shown
    /// beside the property that they name.
    /// </summary>
    public abstract class AbstractBaseViewModel : INotifyPropertyChanged, INotifyDataErrorInfo
    {
        private readonly Dictionary<string, List<string>> _errors = new Dictionary<string, List<string>>();

        public event PropertyChangedEventHandler PropertyChanged;

        public event EventHandler<DataErrorsChangedEventArgs> ErrorsChanged;

        public bool HasErrors => _errors.Count > 0;

        public IEnumerable GetErrors(string propertyName)
        {
            List<string> errors;
            return propertyName != null && _errors.TryGetValue(propertyName, out errors) ? errors : Enumerable.Empty<string>();
        }

        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>
        /// Checks every property that carries a validation attribute and keeps its errors.
        /// </summary>
        public void Validate()
        {
            foreach (var property in GetType().GetProperties().Where(p => p.GetIndexParameters().Length == 0 && p.IsDefined(typeof(ValidationAttribute), true)))
            {
                var results = new List<ValidationResult>();
                Validator.TryValidateProperty(property.GetValue(this), new ValidationContext(this) { MemberName = property.Name }, results);
                var errors = results.Select(result => result.ErrorMessage).ToList();

                List<string> old;
                _errors.TryGetValue(property.Name, out old);
                if (errors.Count > 0)
                {
                    _errors[property.Name] = errors;
                }
                else
                {
                    _errors.Remove(property.Name);
                }

                if (!(old ?? new List<string>()).SequenceEqual(errors))
                {
                    ErrorsChanged?.Invoke(this, new DataErrorsChangedEventArgs(property.Name));
                }
            }
        }
    }
}
