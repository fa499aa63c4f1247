namespace ExpressPlatform.Core.Interfaces
{
  /// <summary>The module's settings.</summary>
  public interface IExpressSettings
  {
    /// <summary>Minutes between two exchange runs.</summary>
    int ExchangePeriod { get; set; }
  }
}
