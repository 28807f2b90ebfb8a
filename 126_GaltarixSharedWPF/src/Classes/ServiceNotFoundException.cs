/*
 * Exception that names a missing service by the full name of the type given to its constructor,
 * falling back to an unknown marker when that name is null or empty.
 */
using System;

namespace Galtarix.Shared.WPF.Classes
{
    public class ServiceNotFoundException : Exception
    {
        private readonly string _typeName;

        public ServiceNotFoundException(Type type)
        {
            _typeName = type.FullName;
        }

        public override string Message
        {
            get
            {
                if (!string.IsNullOrEmpty(_typeName))
                {
                    return string.Format("Service '{0}' not found.", _typeName);
                }

                return "Service '<Unknown>' not found.";
            }
        }
    }
}
