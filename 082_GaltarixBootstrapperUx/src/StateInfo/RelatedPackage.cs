/*
 * Records one related package by id and product code, with its version, operation and per-machine
 * flag.
 */
using System;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.StateInfo
{
    public class RelatedPackage
    {
        public RelatedOperation Operation { get; set; }

        public string PackageId { get; set; }

        public bool PerMachine { get; set; }

        public string ProductCode { get; set; }

        public Version Version { get; set; }
    }
}
