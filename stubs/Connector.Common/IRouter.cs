// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common
{
  /// <summary>A module's router for one exchange platform.</summary>
  public interface IRouter
  {
  }
}
