/*
 * Hooks the current AppDomain's AssemblyResolve event so that assemblies the runtime cannot find
 * are looked up under the install folder given by the backend registry's ExePath. Two named
 * assemblies come from its Transformation subfolder; others are tried in ExePath itself only when
 * it differs from this assembly's folder.
 */
using System;
using System.IO;
using System.Reflection;

using Galtarix.Capture.Backend;

namespace Galtarix.Capture.Modules
{
    public class ModulesAssemblyResolver
    {
        public ModulesAssemblyResolver()
        {
            // Each instance constructed adds another subscription of the same static handler.
            AppDomain.CurrentDomain.AssemblyResolve += CurrentDomainOnAssemblyResolve;
        }

        private static Assembly CurrentDomainOnAssemblyResolve(object sender, ResolveEventArgs args)
        {
            string shortName = new AssemblyName(args.Name).Name;
            // Any short name containing "resources", such as a satellite assembly, gets null
            // before the registry is read.
            if (shortName.Contains("resources"))
            {
                return null;
            }
            string kcPath = CaptureBackend.Default.Registry.ExePath;
            string destinationFileName;

            switch (shortName)
            {
                case "Galtarix.Reporting.Integration":
                case "Galtarix.Shared.WPF":
                    destinationFileName = Path.Combine(kcPath, "Transformation", shortName + ".dll");
                    if (File.Exists(destinationFileName))
                    {
                        return Assembly.LoadFrom(destinationFileName);
                    }
                    return null;
            }
       
            var myPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);

            // Case-insensitive comparison; when both folders match, null is returned instead of
            // loading from ExePath.
            bool pathsDiffer = string.Compare(kcPath, myPath, StringComparison.InvariantCultureIgnoreCase) != 0;

            if (!pathsDiffer)
            {
                return null;
            }
            destinationFileName = Path.Combine(kcPath, shortName + ".dll");
            if (File.Exists(destinationFileName))
            {
                return Assembly.LoadFrom(destinationFileName);
            }
            return null;
        }
    }
}
