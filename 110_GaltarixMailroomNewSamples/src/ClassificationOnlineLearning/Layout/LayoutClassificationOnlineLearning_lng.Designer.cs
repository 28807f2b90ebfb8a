namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    internal class LayoutClassificationOnlineLearning_lng {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal LayoutClassificationOnlineLearning_lng() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout.LayoutClassificationOnlineLearning_lng", typeof(LayoutClassificationOnlineLearning_lng).Assembly);
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The layout classifier was not saved.
        /// </summary>
        internal static string LogLayoutClassifierNotSaved {
            get {
                return ResourceManager.GetString("LogLayoutClassifierNotSaved", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The layout classifier has been trained.
        /// </summary>
        internal static string LogLayoutClassifierTrained {
            get {
                return ResourceManager.GetString("LogLayoutClassifierTrained", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The layout classifier has been saved.
        /// </summary>
        internal static string LogLayoutClassifiersSaved {
            get {
                return ResourceManager.GetString("LogLayoutClassifiersSaved", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Training the layout classifier failed: {0}.
        /// </summary>
        internal static string LogLayoutTrainingFailed {
            get {
                return ResourceManager.GetString("LogLayoutTrainingFailed", resourceCulture);
            }
        }
    }
}
