/*
 * Immutable identity of a folder type made of id, decimal version, name and the category it
 * belongs to, all fixed by the single constructor with no checks for null.
 */
using System;
using System.Diagnostics.CodeAnalysis;

namespace Galtarix.TransConf.Repository.Interface
{
    [ExcludeFromCodeCoverage]
    public class FolderTypeIdentity
    {
        public FolderTypeIdentity(string id, decimal version, string name, CategoryIdentity categoryIdentity)
        {
            Id = id;
            Version = version;
            Name = name;
            Category = categoryIdentity;
        }
        public string Id { get; }

        public decimal Version { get; }

        public string Name { get; }

        public CategoryIdentity Category { get; }
    }
}
