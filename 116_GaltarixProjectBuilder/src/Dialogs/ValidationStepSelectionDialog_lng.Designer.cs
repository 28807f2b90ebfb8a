namespace Galtarix.ProjectBuilder.Dialogs
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class ValidationStepSelectionDialog_lng
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal ValidationStepSelectionDialog_lng()
        {
        }

        public static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.ProjectBuilder.Dialogs.ValidationStepSelectionDialog_lng", typeof(ValidationStepSelectionDialog_lng).Assembly);
                }
                return resourceMan;
            }
        }

        public static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        public static string StepText
        {
            get { return ResourceManager.GetString("StepText", resourceCulture); }
        }

        public static string ValStepSelectionLabel
        {
            get { return ResourceManager.GetString("ValStepSelectionLabel", resourceCulture); }
        }
    }
}
