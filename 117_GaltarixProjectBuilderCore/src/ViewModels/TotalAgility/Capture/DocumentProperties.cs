/*
 * Plain settable data holder implementing IDocumentProperties for validity, classification
 * confidence and page count, with no logic.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.Capture
{
    using Galtarix.TransConf.Repository.Interface.Capture;

    public class DocumentProperties : IDocumentProperties
    {
        public bool IsValid { get; set; }
        public bool ClassificationConfident { get; set; }

        public int NoOfPages { get; set; }
    }
}
