/*
 * Shared constants: registry subkey paths for one server version, and space and tab characters.
 */
namespace Galtarix.QUANODOR.AdministrationUI
{
    public class Constants
    {
        public const string REG_ROOT_SEARCHANDMATCHINGSERVER = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5";
        /// <summary>
        /// The root key path above with a trailing Languages subkey.
        /// </summary>
        public const string HKLM_REG_KEY_LANGUAGES = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\Languages";
        public const string HKCU_REG_KEY_SEARCHANDMATCHINGSERVER = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5";
        public const char SPACE = ' ';
        public const char TAB = '\t';
    }
}
