/*
 * Records one related bundle: its product code, relation type, operation, version, tag and whether
 * it is per-machine.
 */
using System;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.StateInfo
{
    public class RelatedBundle
    {
        public RelatedOperation Operation { get; set; }

        public string ProductCode { get; set; }

        public RelationType RelationType { get; set; }

        public Version Version { get; set; }

        public string BundleTag { get; set; }

        public bool PerMachine { get; set; }
    }
}
