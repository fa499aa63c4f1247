// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common
{
  /// <summary>The host's licence service; the host binds it, modules resolve it.</summary>
  public interface ILicensesWorker
  {
  }
}
