/*
 * Four group behaviours valued 0 to 3, so an uninitialized field reads as 0,
 * CscGroupBehaviourAlwaysOpen.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscGroupBehaviour {
        
        CscGroupBehaviourAlwaysOpen = 0,
        
        CscGroupBehaviourAlwaysClosed = 1,
        
        CscGroupBehaviourOpenWhenInvalid = 2,
        
        CscGroupBehaviourOpenWhenFilled = 3,
        // Further names that callers use.
        kCscGroupAlwaysOpen = CscGroupBehaviourAlwaysOpen,
        /// <summary>
        /// Each alias shares its partner's value, so kCscGroupAlwaysClosed ==
        /// CscGroupBehaviourAlwaysClosed, and Enum.ToString on a shared value may print either
        /// name.
        /// </summary>
        kCscGroupAlwaysClosed = CscGroupBehaviourAlwaysClosed,
        kCscGroupOpenWhenInvalid = CscGroupBehaviourOpenWhenInvalid,
        kCscGroupOpenWhenFilled = CscGroupBehaviourOpenWhenFilled
    }
}
