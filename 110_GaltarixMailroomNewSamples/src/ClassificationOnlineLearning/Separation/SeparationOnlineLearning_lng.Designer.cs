namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    internal class SeparationOnlineLearning_lng {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal SeparationOnlineLearning_lng() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation.SeparationOnlineLearning_lng", typeof(SeparationOnlineLearning_lng).Assembly);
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
        ///   Looks up a localized string similar to The page classifiers for document separation have been trained.
        /// </summary>
        internal static string LogSeparationTrained {
            get {
                return ResourceManager.GetString("LogSeparationTrained", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Training the page classifiers for document separation failed: {0}.
        /// </summary>
        internal static string LogSeparationTrainingFailed {
            get {
                return ResourceManager.GetString("LogSeparationTrainingFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The page classifier {0} was not saved.
        /// </summary>
        internal static string LogTdsPageClassifierNotSaved {
            get {
                return ResourceManager.GetString("LogTdsPageClassifierNotSaved", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The page classifiers were not saved.
        /// </summary>
        internal static string LogTdsPageClassifiersNotSaved {
            get {
                return ResourceManager.GetString("LogTdsPageClassifiersNotSaved", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The page classifiers have been saved.
        /// </summary>
        internal static string LogTdsPageClassifiersSaved {
            get {
                return ResourceManager.GetString("LogTdsPageClassifiersSaved", resourceCulture);
            }
        }
    }
}
