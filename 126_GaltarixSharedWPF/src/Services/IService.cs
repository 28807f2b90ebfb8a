/*
 * Base service contract, under which every service exposes a display name through FriendlyName.
 */
namespace Galtarix.Shared.WPF.Services
{
  public interface IService
  {
    string FriendlyName { get; }
  }
}
