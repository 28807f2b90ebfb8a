namespace Galtarix.Cascade.Extensions {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class TrainingFieldGenerator_lng {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.Cascade.Extensions.TrainingFieldGenerator_lng", typeof(TrainingFieldGenerator_lng).Assembly);
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The sub-field {0} of locator {1} does not exist for field {2} of class {3}..
        /// </summary>
        internal static string SubFieldDoesNotExist {
            get {
                return ResourceManager.GetString("SubFieldDoesNotExist");
            }
        }
    }
}
