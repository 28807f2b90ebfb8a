namespace Galtarix.ProjectBuilder.DocumentSetUI.UserControls
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class DocumentsControl_lng
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal DocumentsControl_lng()
        {
        }

        public static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.ProjectBuilder.DocumentSetUI.UserControls.DocumentsControl_lng", typeof(DocumentsControl_lng).Assembly);
                }
                return resourceMan;
            }
        }

        public static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        public static string ImportFromClassificationOLDesc
        {
            get { return ResourceManager.GetString("ImportFromClassificationOLDesc", resourceCulture); }
        }

        public static string ImportFromClassificationOLTitle
        {
            get { return ResourceManager.GetString("ImportFromClassificationOLTitle", resourceCulture); }
        }

        public static string ImportFromGenericOLDesc
        {
            get { return ResourceManager.GetString("ImportFromGenericOLDesc", resourceCulture); }
        }

        public static string ImportFromGenericOLTitle
        {
            get { return ResourceManager.GetString("ImportFromGenericOLTitle", resourceCulture); }
        }

        public static string ImportFromSpecificOLDesc
        {
            get { return ResourceManager.GetString("ImportFromSpecificOLDesc", resourceCulture); }
        }

        public static string ImportFromSpecificOLTitle
        {
            get { return ResourceManager.GetString("ImportFromSpecificOLTitle", resourceCulture); }
        }
    }
}
