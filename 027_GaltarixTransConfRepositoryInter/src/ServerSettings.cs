/*
 * Server options holding a single flag that is false unless set.
 */
namespace Galtarix.TransConf.Repository.Interface
{
    public class ServerSettings
    {
        public bool EnableAutomaticDocumentTypeImprovement { get; set; }
    }
}
