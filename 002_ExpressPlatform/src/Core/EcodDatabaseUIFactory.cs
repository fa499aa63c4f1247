/*
 * Gets the IEcodDatabaseUI from the Ninject kernel passed to the constructor, using the binding
 * named after the platform's enum value, for example "EdiExpress" for ExchangePlatform.EdiExpress.
 */
namespace ExpressPlatform.Core
{
  using Connector.Common;
  using global::ExpressPlatform.Core.Interfaces;
  using Ninject;

  /// <summary>Resolves the IEcodDatabaseUI bound under the platform's name.</summary>
  public class EcodDatabaseUIFactory : IEcodDatabaseUIFactory
  {
    private readonly IKernel _kernel;

    public EcodDatabaseUIFactory(IKernel kernel)
    {
      _kernel = kernel;
    }

    public IEcodDatabaseUI GetDatabaseUI(ExchangePlatform platform)
    {
      return _kernel.Get<IEcodDatabaseUI>(platform.ToString());
    }
  }
}
