// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common
{
  /// <summary>A module's document database as the host's user interface uses it.</summary>
  public interface IEcodDatabaseUI
  {
  }
}
