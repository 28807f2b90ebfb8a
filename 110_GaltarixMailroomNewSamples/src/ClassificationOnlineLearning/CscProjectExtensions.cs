/*
 * Builds the relative training folder path of a class in the current generation, GenerationPath,
 * ClassificationTraining, then the class ID. It returns an empty string when the project has no
 * class of that name.
 */
using System.Globalization;
using System.IO;
using Galtarix.Cascade.Project;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    internal static class CscProjectExtensions
    {
        public static string GetCurrentGenerationCTSClassPath(this ICscProject project, string extractionClass)
        {
            var cscClass = project.get_ClassByName(extractionClass);

            if (cscClass == null)
            {
                return string.Empty;
            }

            // The invariant culture keeps the ID as plain digits; for example, ClassID 12 gives
            // the folder "12" under any culture.
            var classId = cscClass.ClassID.ToString(CultureInfo.InvariantCulture);
            return Path.Combine(project.ClassificationOnlineLearning.GenerationPath, "ClassificationTraining", classId);
        }
    }
}
