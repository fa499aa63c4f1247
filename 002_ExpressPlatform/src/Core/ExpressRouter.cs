namespace ExpressPlatform.Core
{
  using Connector.Common;

  /// <summary>The module's router for the EdiExpress platform.</summary>
  public class ExpressRouter : IRouter
  {
  }
}
