namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class CategoryNameDialog_lng
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal CategoryNameDialog_lng()
        {
        }

        public static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.ProjectBuilder.Dialogs.TotalAgility.CategoryNameDialog_lng", typeof(CategoryNameDialog_lng).Assembly);
                }
                return resourceMan;
            }
        }

        public static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        public static string ERROR_ReceiveNoProjects
        {
            get { return ResourceManager.GetString("ERROR_ReceiveNoProjects", resourceCulture); }
        }

        public static string ErrorAccessingDatabase
        {
            get { return ResourceManager.GetString("ErrorAccessingDatabase", resourceCulture); }
        }

        public static string ErrorGetCategories
        {
            get { return ResourceManager.GetString("ErrorGetCategories", resourceCulture); }
        }

        public static string ErrorProjectDoesNotExist
        {
            get { return ResourceManager.GetString("ErrorProjectDoesNotExist", resourceCulture); }
        }

        public static string ListEmpty
        {
            get { return ResourceManager.GetString("ListEmpty", resourceCulture); }
        }

        public static string MessageCouldNotUnlockProject
        {
            get { return ResourceManager.GetString("MessageCouldNotUnlockProject", resourceCulture); }
        }

        public static string MessageLostConnection
        {
            get { return ResourceManager.GetString("MessageLostConnection", resourceCulture); }
        }

        public static string QuestionForceUnlockProject
        {
            get { return ResourceManager.GetString("QuestionForceUnlockProject", resourceCulture); }
        }
    }
}
