// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common
{
  /// <summary>The exchange platforms; modules name their bindings after them.</summary>
  public enum ExchangePlatform
  {
    EdiExpress
  }
}
