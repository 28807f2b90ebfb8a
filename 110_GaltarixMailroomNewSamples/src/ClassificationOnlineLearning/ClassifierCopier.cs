/*
 * Copies every content, layout and TDS page classifier file of a project into a destination
 * folder, overwriting files already there. Only the file name of each reported path is kept, and
 * it is resolved against the project file's folder, so the classifiers are always read from the
 * project directory.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Project;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    internal static class ClassifierCopier
    {
        public static void Copy(ICscProject project, string destinationPath)
        {
            var projectPath = Path.GetDirectoryName(project.FileName);
            IEnumerable<string> classifierFilenames = project.GetContentClassifierFilenames();
            classifierFilenames = classifierFilenames.Concat(project.GetLayoutClassifierFilenames());
            classifierFilenames = classifierFilenames.Concat(project.GetTdsPageClassifierFilenames());
            foreach (var filename in classifierFilenames)
            {
                // If two of the lists yield the same file name, the later copy overwrites the
                // earlier one.
                var name = Path.GetFileName(filename);
                var sourcePath = Path.Combine(projectPath, name);
                var destination = Path.Combine(destinationPath, name);
                File.Copy(sourcePath, destination, true);
            }
        }
    }
}
