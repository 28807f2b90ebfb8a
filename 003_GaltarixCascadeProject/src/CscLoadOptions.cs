/*
 * Load options laid out as bits so they can be OR-ed together: WithClassifer | WithLocator is 1 |
 * 2 = 3.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscLoadOptions {
        
        /// <summary>
        /// Being 0, this adds no bit, so HasFlag(CscLoadOptionsBase) is true for any value.
        /// </summary>
        CscLoadOptionsBase = 0,
        
        CscLoadOptionsWithClassifer = 1,
        
        CscLoadOptionsWithLocator = 2,
        
        CscLoadRecogProfilesPage = 4,
        
        CscLoadRecogProfilesZone = 8,
        
        CscLoadImageCleanupProfiles = 16,
        
        CscLoadOptionsWithScriptLocator = 32,
        
        CscLoadOptionsWithKnowledgeBases = 64,
        
        /// <summary>
        /// -1 has every bit set, so it contains each option here, including 0x10000.
        /// </summary>
        CscLoadOptionsAll = -1,
        // Further names that callers use.
        eLoadAll = CscLoadOptionsAll,
        eLoadLocatorData = CscLoadOptionsWithLocator,
        eLoadNoSampleData = 0x200,
        eLoadForRuntimeUse = 0x400,
        cscLoadUnused = 0x800,
        cscLoadOptionNoProjectSettings = 0x1000,
        CscLoadOptionRuntimeSettings = 0x2000,
        CscLoadOptionRuntime = 0x4000,
        LOADOPTIONS_PRODUCTION = 0x8000,
        CscLoadOptionsProjectFile = 0x10000
    }
}
