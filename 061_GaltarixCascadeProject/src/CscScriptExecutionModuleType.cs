/*
 * Lists client module types; Rich equals RichClient's value 1, and Classic adds a third value, 2.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscScriptExecutionModuleType
    {
        CscScriptModuleTypeThinClient = 0,
        CscScriptModuleTypeRichClient = 1,
        // Further names that callers use.
        Rich = CscScriptModuleTypeRichClient,
        Classic = 2
    }
}
