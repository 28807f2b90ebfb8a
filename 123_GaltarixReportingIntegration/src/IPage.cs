/*
 * A page carries its current id and a separate original page id.
 */
namespace Galtarix.Reporting.Integration
{
    public interface IPage
    {
        string Id { get; set; }
        string OriginalPageId { get; set; }
    }
}
