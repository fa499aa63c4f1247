namespace ExpressPlatform.Core.Interfaces
{
  using Connector.Common;

  /// <summary>Gives the database UI bound for an exchange platform.</summary>
  public interface IEcodDatabaseUIFactory
  {
    IEcodDatabaseUI GetDatabaseUI(ExchangePlatform platform);
  }
}
