/*
 * Immutable category node holding an id, a name and, only through the three-argument constructor,
 * child categories; with the other constructors SubCategories stays null.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Diagnostics.CodeAnalysis;

namespace Galtarix.TransConf.Repository.Interface
{
    public class CategoryIdentity
    {
        public CategoryIdentity(string id, string name)
        {
            Id = id;
            Name = name;
        }
        public CategoryIdentity() { }

        public CategoryIdentity(string id, string name, List<CategoryIdentity> subCategories)
        { 
            Id = id;
            Name = name;
            // AsReadOnly wraps the given list without copying it, and a null list throws here.
            SubCategories = subCategories.AsReadOnly();
        }

        public string Id { get; }

        public string Name { get; }

        public ReadOnlyCollection<CategoryIdentity> SubCategories { get; }
    }
}
