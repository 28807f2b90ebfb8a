/*
 * Lists engine lifecycle stages; PlanningComplete is declared last, so its numeric value comes
 * after Unknown.
 */
namespace Galtarix.Bootstrapper.Ux.StateInfo
{
    public enum EngineState
    {
        Initializing,
        Initialized,
        DetectComplete,
        Planning,
        Applying,
        ApplyComplete,
        Failed,
        Unknown,
        PlanningComplete
    }
}
