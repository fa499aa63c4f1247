namespace ExpressPlatform.Core
{
  using Connector.Common;

  /// <summary>The module's document database, for the exchange and for the host's UI.</summary>
  public class EcodDatabase : IEcodDatabase, IEcodDatabaseUI
  {
  }
}
