// Stand-in for the maker's OEM library Galtarix.OEM (not in this tree): the OEM interfaces that every program's
// start asks, OEMInfo, which loads the product's OEM assembly from a folder, and the licence object (no licence data: expired).
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Galtarix.OEM
{
    /// <summary>
    /// Loads the product's own assembly, Galtarix.OEM.Product.dll, from a folder (the program's
    /// folder or its private folder) and creates the product object for the asking program.
    /// </summary>
    public class OEMInfo
    {
        public const string ProductAssemblyFile = "Galtarix.OEM.Product.dll";

        /// <summary>The file version of the OEM components.</summary>
        public static string ComponentGaltarixVersion
        {
            get { return FileVersionInfo.GetVersionInfo(typeof(OEMInfo).Assembly.Location).FileVersion; }
        }

        public IOEM_ProjectBuilder InitProjectBuilderResources(string oemFolder)
        {
            return CreateProductObject<IOEM_ProjectBuilder>(oemFolder);
        }

        public IOEM_Server InitServerResources(string oemFolder)
        {
            return CreateProductObject<IOEM_Server>(oemFolder);
        }

        /// <summary>
        /// The product is loaded from oemFolder; the module keeps its own resources in
        /// resourcesFolder, which its callers give as the same folder.
        /// </summary>
        public IOEM_KBModuleServer InitKBModuleServerResources(string oemFolder, string resourcesFolder)
        {
            return CreateProductObject<IOEM_KBModuleServer>(oemFolder);
        }

        /// <summary>The modules pass True for their rich client.</summary>
        public IOEM_Verification InitVerificationResources(string oemFolder, bool richClient)
        {
            return CreateProductObject<IOEM_Verification>(oemFolder);
        }

        /// <summary>The modules pass True for their rich client.</summary>
        public IOEM_DocumentReview InitDocumentReviewResources(string oemFolder, bool richClient)
        {
            return CreateProductObject<IOEM_DocumentReview>(oemFolder);
        }

        /// <summary>The validation module passes True for its rich client.</summary>
        public IOEM_Validation InitValidationResources(string oemFolder, bool richClient)
        {
            return CreateProductObject<IOEM_Validation>(oemFolder);
        }

        /// <summary>The correction module passes True for its rich client.</summary>
        public IOEM_Correction InitCorrectionResources(string oemFolder, bool richClient)
        {
            return CreateProductObject<IOEM_Correction>(oemFolder);
        }

        /// <summary>
        /// Throws when the folder holds no product assembly or the assembly no class for the
        /// program; the programs show or log the message and stop.
        /// </summary>
        private static T CreateProductObject<T>(string oemFolder)
        {
            string file = Path.Combine(oemFolder ?? string.Empty, ProductAssemblyFile);
            if (!File.Exists(file))
            {
                throw new FileNotFoundException(string.Format("{0} was not found in {1}.", ProductAssemblyFile, oemFolder), file);
            }

            Type productType = Assembly.LoadFrom(file).GetTypes()
                .FirstOrDefault(t => t.IsClass && !t.IsAbstract && typeof(T).IsAssignableFrom(t));
            if (productType == null)
            {
                throw new InvalidOperationException(string.Format("{0} holds no {1}.", ProductAssemblyFile, typeof(T).Name));
            }
            return (T)Activator.CreateInstance(productType);
        }
    }
}
