/*
 * Describes a table classifier that exposes its current class's documents, the documents to
 * classify, a training-needed flag, the class name and settings; Start, Train, Classify and Stop
 * each return an ITableClassifier, so calls can be chained.
 */
using System.Collections.Generic;
using Galtarix.Cascade.TableExtraction;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TableExtraction
{
    /// <summary>
    /// Table classifier.
    /// </summary>
    public interface ITableClassifier
    {
        List<IDocument> CurrentClassDocuments { get; }
        List<IDocument> ClassifyDocuments { get; }

        bool NeedsTraining { get; }
        string ClassName { get; }


        IClassTrainingSettings CurrentClassSettings { get; }

        ITableClassifier Start();

        ITableClassifier Train();

        ITableClassifier Classify();

        ITableClassifier Stop();
    }
}
