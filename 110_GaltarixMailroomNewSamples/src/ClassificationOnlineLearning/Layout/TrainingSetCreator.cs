/*
 * Builds a one-document COM training set for layout training from a class ID and a list of page
 * locations. The whole document is refused if any page's image file is reported missing.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Project;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout
{
    static class TrainingSetCreator
    {
        /// <summary>
        /// Create TrainingSet from TrainingSetInformation
        /// </summary>
        /// <param name="layoutTrainingInformation"></param>
        /// <returns>TrainingSet</returns>
        public static CscTrainingSet Create(LayoutTrainingInformation layoutTrainingInformation)
        {
            if (layoutTrainingInformation == null)
            {
                throw new ArgumentNullException();
            }

            var trainingSet = new CscTrainingSetClass();
            var trainingDocument = new CscTrainingDocumentClass
            {
                ClassID = layoutTrainingInformation.ClassId,
                IsProtected = false
            };

            foreach (var page in layoutTrainingInformation.Pages)
            {
                // On a failed existence check, both COM objects are released before
                // DirectoryNotFoundException is thrown, so no partly built set reaches the caller.
                if (HighAvailability.TryFileOperation(() => File.Exists(page.ImageFilePath)) == false)
                {
                    Marshal.ReleaseComObject(trainingDocument);
                    Marshal.ReleaseComObject(trainingSet);
                    throw new DirectoryNotFoundException();
                }

                trainingDocument.AddPage(page.ImageFilePath, string.Empty, page.IndexInFile);
            }

            trainingSet.AddDocument(trainingDocument);
            // The set now references the document, so the local wrapper is released; the caller
            // owns the returned set and must release it.
            Marshal.ReleaseComObject(trainingDocument);

            return trainingSet;
        }
    }
}
