// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common
{
  /// <summary>Gives the router that a module bound for an exchange platform.</summary>
  public interface IRouterFactory
  {
    IRouter GetRouter(ExchangePlatform platform);
  }
}
