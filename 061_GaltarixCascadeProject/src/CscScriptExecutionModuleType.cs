namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// Which kind of client runs the script; 0 is also the default when nothing is set.
    /// </summary>
    public enum CscScriptExecutionModuleType
    {
        CscScriptModuleTypeThinClient = 0,
        CscScriptModuleTypeRichClient = 1
    }
}
