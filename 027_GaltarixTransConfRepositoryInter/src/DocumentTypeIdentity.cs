/*
 * Immutable identity of a document type made of id, name and decimal version, each set once by the
 * constructor and shown together in the debugger.
 */
using System;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;

namespace Galtarix.TransConf.Repository.Interface
{
    [DebuggerDisplay("Name={Name}, Version={Version}, Id={Id}"), ExcludeFromCodeCoverage]
    public class DocumentTypeIdentity
    {
        public DocumentTypeIdentity(string id, string name, decimal version)
        {
            Id = id;
            Name = name;
            Version = version;
        }

        public string Id { get; }

        public string Name { get; }

        public decimal Version { get; }
    }
}
