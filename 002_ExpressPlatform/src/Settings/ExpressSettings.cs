namespace ExpressPlatform.Settings
{
  using System;
  using global::ExpressPlatform.Core.Interfaces;

  /// <summary>The module's settings, read from ExpressSettingsFileName beside the module's assembly.</summary>
  [Serializable]
  public class ExpressSettings : IExpressSettings
  {
    public const string ExpressSettingsFileName = "ExpressSettings.xml";

    public ExpressSettings()
    {
      // Without a settings file: the shortest period the module allows.
      ExchangePeriod = 5;
    }

    public int ExchangePeriod { get; set; }
  }
}
