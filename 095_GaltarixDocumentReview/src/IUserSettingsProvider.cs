using Galtarix.DocumentReview.Classes;

namespace Galtarix.DocumentReview
{
    /// <summary>
    /// IUserSettingsProvider interface defines a service that provides the user settings.
    /// </summary>
    public interface IUserSettingsProvider : IService
    {
       /// <summary>
       /// Returns the current user's saved preferences for the rest of the application.
       /// </summary>
       UserSettings GetUserSettings();
    }
}
