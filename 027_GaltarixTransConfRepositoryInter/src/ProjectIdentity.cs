/*
 * Immutable project key made of id, version and name.
 */
using System;
using System.Diagnostics;

namespace Galtarix.TransConf.Repository.Interface
{
    [DebuggerDisplay("Name={Name}, Version={Version}, Id={Id}")]
    public class ProjectIdentity
    {
        public ProjectIdentity(string id, decimal version)
        {
            Id = id;
            // Version is rounded to three decimals, so 1.23456 becomes 1.235, and identities built
            // from 1.2344 and 1.2341 both hold 1.234.
            Version = Math.Round(version, 3);
            // The name defaults to empty, not null.
            Name = string.Empty;
         }

        public ProjectIdentity(string id, decimal version, string name)
        {
            Id = id;
            Version = Math.Round(version, 3);
            Name = name;
        }

        public string Id { get; }

        public decimal Version { get; }

        public string Name { get; }
    }
}
