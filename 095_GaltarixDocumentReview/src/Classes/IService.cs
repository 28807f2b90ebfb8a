namespace Galtarix.DocumentReview.Classes
{
    /// <summary>
    /// Multi Service interface
    /// </summary>
    public interface IService
    {
        //
        // Summary:
        //     Gets the friendly name.
        //
        // Returns:
        //     The friendly name.
        string FriendlyName
        {
            // This is read only, so implementers fix the name themselves and callers cannot rename
            // a service.
            get;
        }
    }
}
