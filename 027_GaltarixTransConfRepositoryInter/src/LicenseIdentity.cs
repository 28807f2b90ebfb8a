/*
 * Mutable pair of a license name and an integer id.
 */
namespace Galtarix.TransConf.Repository.Interface
{
    public class LicenseIdentity
    {
        public string Name { get; set; }

        public int Id { get; set; }
    }
}
