namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    internal class ContentClassificationOnlineLearning_lng {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal ContentClassificationOnlineLearning_lng() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content.ContentClassificationOnlineLearning_lng", typeof(ContentClassificationOnlineLearning_lng).Assembly);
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
        ///   Looks up a localized string similar to The content classifiers were not saved.
        /// </summary>
        internal static string LogContentClassifierNotSaved {
            get {
                return ResourceManager.GetString("LogContentClassifierNotSaved", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The content classifiers have been saved.
        /// </summary>
        internal static string LogContentClassifiersSaved {
            get {
                return ResourceManager.GetString("LogContentClassifiersSaved", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The content classifiers have been trained.
        /// </summary>
        internal static string LogContentTrained {
            get {
                return ResourceManager.GetString("LogContentTrained", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Training the content classifiers failed: {0}.
        /// </summary>
        internal static string LogContentTrainingFailed {
            get {
                return ResourceManager.GetString("LogContentTrainingFailed", resourceCulture);
            }
        }
    }
}
