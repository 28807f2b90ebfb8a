using Galtarix.DocumentReview.Classes;

namespace Galtarix.DocumentReview.Interfaces
{
    /// <summary>
    /// Provides the user settings.
    /// </summary>
    public interface IUserSettingsProvider : IService
    {
        /// <summary>
        /// Returns the settings object for the current user from the providing service.
        /// </summary>
        UserSettings GetUserSettings();
    }
}
