// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common.Core
{
  using Ninject;

  /// <summary>Resolves the IRouter bound under the platform's name.</summary>
  public class RouterFactory : IRouterFactory
  {
    private readonly IKernel _kernel;

    public RouterFactory(IKernel kernel)
    {
      _kernel = kernel;
    }

    public IRouter GetRouter(ExchangePlatform platform)
    {
      return _kernel.Get<IRouter>(platform.ToString());
    }
  }
}
