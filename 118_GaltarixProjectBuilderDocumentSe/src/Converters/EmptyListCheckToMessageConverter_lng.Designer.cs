namespace Galtarix.ProjectBuilder.DocumentSetUI.Converters
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class EmptyListCheckToMessageConverter_lng
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal EmptyListCheckToMessageConverter_lng()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.ProjectBuilder.DocumentSetUI.Converters.EmptyListCheckToMessageConverter_lng", typeof(EmptyListCheckToMessageConverter_lng).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static string NoDocumentResultsBecauseFilter
        {
            get { return ResourceManager.GetString("NoDocumentResultsBecauseFilter", resourceCulture); }
        }

        internal static string NoDocumentResultsBecauseReadOnly
        {
            get { return ResourceManager.GetString("NoDocumentResultsBecauseReadOnly", resourceCulture); }
        }
    }
}
