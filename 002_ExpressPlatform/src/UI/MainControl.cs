namespace ExpressPlatform.UI
{
  using System.Windows.Forms;
  using Connector.Common;
  using global::ExpressPlatform.Core.Interfaces;

  /// <summary>The module's page in the host's settings: shows the settings it is handed.</summary>
  public class MainControl : UserControl
  {
    public MainControl(IExpressSettings settings, ILicensesWorker licensesWorker, IEcodDatabaseUIFactory ecodDatabaseUIFactory, IRouterFactory routerFactory)
    {
      Controls.Add(new Label
      {
        Name = "ExchangePeriodLabel",
        AutoSize = true,
        Text = string.Format("Интервал обмена: {0} мин.", settings.ExchangePeriod)
      });
    }
  }
}
