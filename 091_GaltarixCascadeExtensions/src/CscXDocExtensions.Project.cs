using IProject = Galtarix.Cascade.Project.ICscXDocument;

namespace Galtarix.Cascade.Extensions
{
    public static partial class CscXDocExtensions
    {
        /// <summary>
        /// Get the image to be displayed if the user has protected the PRODOC using a <c>IScriptHandler</c> (if user doesn't
        /// implement a IScriptHandler, nothing will be protected).
        /// </summary>
        /// <param name="xDocument">The CSC project</param>
        /// <returns>The image</returns>
        public static Galtarix.Cascade.Image.ICscImage GetProtectedDisplayImage(this IProject xDocument)
        {
            // The xDocument is not used; both overloads return the same icon image.
            return GetProtectedImage();
        }
    }
}
