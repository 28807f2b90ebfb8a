using System.Resources;

namespace Galtarix.TaldeRo.Install
{
    public static class ResourceHelper
    {
        /// <summary>
        /// A text of the named resource file of this assembly, in the user's language.
        /// </summary>
        public static string GetText(string resourceFileName, string key)
        {
            return new ResourceManager(resourceFileName, typeof(ResourceHelper).Assembly).GetString(key);
        }
    }
}
