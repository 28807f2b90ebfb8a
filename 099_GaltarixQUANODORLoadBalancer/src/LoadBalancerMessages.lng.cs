#pragma warning disable 1591

namespace Galtarix.QUANODOR.LoadBalancer {
    /// <summary>
    ///   Represents a strongly typed resource class to retrieve LoadBalancer messages.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class LoadBalancerMessages_lng {
        
        /// <summary>
        /// Stays null until the first read of ResourceManager, then holds the single manager reused
        /// by every lookup.
        /// </summary>
        private static global::System.Resources.ResourceManager resourceMan;
        /// <summary>
        /// Null by default, and a null culture makes GetString resolve against the current thread's
        /// CurrentUICulture at the moment of each call.
        /// </summary>
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        /// <summary>
        /// Instances carry no state, since every member is static, and the attribute silences the
        /// analyzer warning that this constructor is never called.
        /// </summary>
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal LoadBalancerMessages_lng() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                // Creates the manager only on first access, and later reads skip this branch and
                // return the cached instance.
                if (object.ReferenceEquals(resourceMan, null)) {
                    // The base name must match the embedded resource's manifest name, and lookups
                    // start in the given assembly, with satellite assemblies for other cultures
                    // probed relative to it. A mismatch does not fail here but makes each
                    // GetString call throw MissingManifestResourceException.
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Galtarix.QUANODOR.LoadBalancer.LoadBalancerMessages_lng", typeof(LoadBalancerMessages_lng).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                // Returns only what was last assigned here. It does not report the thread culture
                // that is used while this is null.
                return resourceCulture;
            }
            set {
                // Affects every later lookup from any thread, because the field is static. For
                // example, after this is set to fr-CA, a lookup tries fr-CA, then fr, then the
                // neutral resources.
                resourceCulture = value;
            }
        }
        
        /// <summary>
        /// Each string property looks up the key that equals its own name and reads it fresh on
        /// every access, so a Culture change shows on the next read. If the key is absent in the
        /// whole fallback chain, the property returns null.
        /// </summary>
        internal static string AddNode {
            get {
                return ResourceManager.GetString("AddNode", resourceCulture);
            }
        }
        
        internal static string CannotAddNodeUntilMasterSet {
            get {
                return ResourceManager.GetString("CannotAddNodeUntilMasterSet", resourceCulture);
            }
        }
        internal static string CannotCreateClusterNodeSetting {
            get {
                return ResourceManager.GetString("CannotCreateClusterNodeSetting", resourceCulture);
            }
        }
        
        internal static string CannotDeleteBecauseItDoesNotExist {
            get {
                return ResourceManager.GetString("CannotDeleteBecauseItDoesNotExist", resourceCulture);
            }
        }
        
        internal static string CannotReachNodeToDelete {
            get {
                return ResourceManager.GetString("CannotReachNodeToDelete", resourceCulture);
            }
        }
        
        internal static string CannotSetNodeToMasterBecauseItDoesNotExist {
            get {
                return ResourceManager.GetString("CannotSetNodeToMasterBecauseItDoesNotExist", resourceCulture);
            }
        }
        
        internal static string DeleteNode {
            get {
                return ResourceManager.GetString("DeleteNode", resourceCulture);
            }
        }
        
        internal static string ErrorAddingLoadBalancer {
            get {
                return ResourceManager.GetString("ErrorAddingLoadBalancer", resourceCulture);
            }
        }

        internal static string ErrorNoMasterExists {
            get {
                return ResourceManager.GetString("ErrorNoMasterExists", resourceCulture);
            }
        }
        
        /// <summary>
        /// Keys are matched exactly and case-sensitively, because nothing here sets IgnoreCase on
        /// the manager.
        /// </summary>
        internal static string FailGetAvailableDBsBecauseTimeout {
            get {
                return ResourceManager.GetString("FailGetAvailableDBsBecauseTimeout", resourceCulture);
            }
        }
        
        internal static string LoadBalancerName {
            get {
                return ResourceManager.GetString("LoadBalancerName", resourceCulture);
            }
        }
        
        internal static string LoadNodeFailed {
            get {
                return ResourceManager.GetString("LoadNodeFailed", resourceCulture);
            }
        }
        
        internal static string LogStartTime {
            get {
                return ResourceManager.GetString("LogStartTime", resourceCulture);
            }
        }
        
        internal static string LogStopTime {
            get {
                return ResourceManager.GetString("LogStopTime", resourceCulture);
            }
        }
        
        internal static string MasterNodeLost {
            get {
                return ResourceManager.GetString("MasterNodeLost", resourceCulture);
            }
        }
        
        internal static string NewMasterDefined {
            get {
                return ResourceManager.GetString("NewMasterDefined", resourceCulture);
            }
        }
        
        internal static string NoBestNode {
            get {
                return ResourceManager.GetString("NoBestNode", resourceCulture);
            }
        }
        
        internal static string NodeReadyAgain {
            get {
                return ResourceManager.GetString("NodeReadyAgain", resourceCulture);
            }
        }

        internal static string NodeSetToError {
            get {
                return ResourceManager.GetString("NodeSetToError", resourceCulture);
            }
        }
        
        internal static string OutdatedNode {
            get {
                return ResourceManager.GetString("OutdatedNode", resourceCulture);
            }
        }
        
        internal static string RemovedTypeChangedNode {
            get {
                return ResourceManager.GetString("RemovedTypeChangedNode", resourceCulture);
            }
        }
        
        internal static string RogueMasterRecovered {
            get {
                return ResourceManager.GetString("RogueMasterRecovered", resourceCulture);
            }
        }
        
        internal static string WarnCannotUpdateMasterWithNodesList {
            get {
                return ResourceManager.GetString("WarnCannotUpdateMasterWithNodesList", resourceCulture);
            }
        }
        
        /// <summary>
        /// A new message needs both a property following this pattern and a resource entry with
        /// exactly the same key, or its lookup returns null.
        /// </summary>
        internal static string WarningUpdateRevision {
            get {
                return ResourceManager.GetString("WarningUpdateRevision", resourceCulture);
            }
        }
    }
}
#pragma warning restore 1591
