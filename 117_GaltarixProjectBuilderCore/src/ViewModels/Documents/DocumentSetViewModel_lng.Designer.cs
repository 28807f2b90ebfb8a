namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class DocumentSetViewModel_lng
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal DocumentSetViewModel_lng()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.ProjectBuilder.Core.ViewModels.Documents.DocumentSetViewModel_lng", typeof(DocumentSetViewModel_lng).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static string DefaultSubfolder
        {
            get { return ResourceManager.GetString("DefaultSubfolder", resourceCulture); }
        }

        internal static string MESSAGE_NoConflictsFoundButTable
        {
            get { return ResourceManager.GetString("MESSAGE_NoConflictsFoundButTable", resourceCulture); }
        }

        internal static string MESSAGE_NoConflictsFoundButTableAndVendor
        {
            get { return ResourceManager.GetString("MESSAGE_NoConflictsFoundButTableAndVendor", resourceCulture); }
        }

        internal static string MESSAGE_NoConflictsFoundButVendor
        {
            get { return ResourceManager.GetString("MESSAGE_NoConflictsFoundButVendor", resourceCulture); }
        }

        internal static string MESSAGE_RetrainAfterResolveAllConflicts
        {
            get { return ResourceManager.GetString("MESSAGE_RetrainAfterResolveAllConflicts", resourceCulture); }
        }

        internal static string PrepareConflictsMessage
        {
            get { return ResourceManager.GetString("PrepareConflictsMessage", resourceCulture); }
        }

        internal static string PrepareConflictsTitle
        {
            get { return ResourceManager.GetString("PrepareConflictsTitle", resourceCulture); }
        }

        internal static string PreparingDocuments
        {
            get { return ResourceManager.GetString("PreparingDocuments", resourceCulture); }
        }

        internal static string VendorFields
        {
            get { return ResourceManager.GetString("VendorFields", resourceCulture); }
        }

        internal static string VendorFields2
        {
            get { return ResourceManager.GetString("VendorFields2", resourceCulture); }
        }

        internal static string VendorFieldsTT
        {
            get { return ResourceManager.GetString("VendorFieldsTT", resourceCulture); }
        }

        internal static string VendorFieldsTT2
        {
            get { return ResourceManager.GetString("VendorFieldsTT2", resourceCulture); }
        }
    }
}
