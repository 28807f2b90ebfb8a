/*
 * Offers a single call that returns OCR provider data as a JSON string.
 */
namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    public interface IOcrService
    {
        string GetAzureAiOcrProvidersJson();
    }
}
