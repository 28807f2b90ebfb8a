/*
 * Publishes a project's online learning results through one static entry point, handing the whole
 * job to ClassificationOnlineLearningPublisher.
 */
using System.Xml.Serialization;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.LineItemMatchingLocator;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.UnstructuredExtractionLocator;
using Galtarix.Mailroom.ClientLogic;
using Galtarix.Mailroom.ClientLogic.DskbOnlineLearning;
using Galtarix.Mailroom.Logger;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning;
using Galtarix.Mailroom.NewSamples.Dskb;
using Galtarix.Mailroom.NewSamples.Neptune;
using Galtarix.Mailroom.NewSamples.NewSamples;

namespace Galtarix.Mailroom.NewSamples
{
    public static class OnlineLearningPublisher
    {
        public static bool Publish(Cascade.Project.ICscProject project)
        {
            // Its boolean result is returned unchanged; only classification publishing happens
            // here.
            return ClassificationOnlineLearningPublisher.Publish(project);
        }
    }
}
