/*
 * Registers the module's services in a Ninject kernel and runs a periodic exchange job through a
 * Quartz scheduler. OnLoad must run first, because it stores the kernel in a static property that
 * StartToRunLoops and GetUserControl read. StartToRunLoops clamps the exchange period, starts the
 * scheduler and schedules a job that repeats forever, passing it the cancellation token and an
 * iteration counter. StopToRunLoops pauses the scheduler and WaitForLoopsToComplete shuts it down;
 * both do nothing until StartToRunLoops has created it.
 */
namespace ExpressPlatform
{
  using global::ExpressPlatform.Core;
  using global::ExpressPlatform.Core.Interfaces;
  using Ninject;
  using Ninject.Infrastructure;
  using Ninject.Modules;
  using Quartz;
  using Quartz.Impl;
  using System.Threading;
  using System.Collections.Specialized;
  using System.Windows.Forms;
  using Connector.Common;
  using global::ExpressPlatform.Core.Sheduler;
  using global::ExpressPlatform.Settings;
  using System.IO;
  using System.Reflection;
  using global::ExpressPlatform.UI;
  using System.Drawing;



  public class ExpressPlatform : IExpressPlatform
  {
    private const string ModuleName = "EdiExpress";
    /// <summary>
    /// Exchange interval bounds in minutes, applied in StartToRunLoops.
    /// </summary>
    private const int MinExchangePeriod = 5;
    private const int MaxExchangePeriod = 120;

    private static readonly object Locker = new object();

    /// <summary>
    /// Static, so every instance, including those the kernel creates for IExpressPlatform, shares
    /// the last kernel passed to OnLoad.
    /// </summary>
    public static IKernel Kernel { get; private set; }

    private IScheduler _scheduler;

    IKernel IHaveKernel.Kernel { get { return Kernel; } }

    public string Name { get { return "Модуль для платформы СФЕРА EDI"; } }

    public static string IterationCounterName { get { return "IterationСounter"; } }

    public void OnLoad(IKernel kernel)
    {
      Kernel = kernel;
      Kernel.Bind<IExpressPlatform>().To<ExpressPlatform>();
      Kernel.Bind<IEcodDatabase>().To<EcodDatabase>().InTransientScope();
      Kernel.Bind<IEcodDatabaseUI>().To<EcodDatabase>().InTransientScope().Named(ExchangePlatform.EdiExpress.ToString());
      // Settings come from a file beside the executing assembly, or are defaults when it is
      // missing; singleton scope makes later Gets return this same object.
      Kernel.Bind<IExpressSettings>().ToMethod(x =>
      {
        lock (Locker)
        {
          var appPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
          var settingsPath = Path.Combine(appPath, ExpressSettings.ExpressSettingsFileName);
          return File.Exists(settingsPath)
            ? Helper.DeserializeFromFile<ExpressSettings>(settingsPath)
            : new ExpressSettings();
        }
      }).InSingletonScope();
      Kernel.Bind<IRouter>().To<ExpressRouter>().Named(ExchangePlatform.EdiExpress.ToString());
      Kernel.Bind<IEcodDatabaseUIFactory>().To<EcodDatabaseUIFactory>();
      // Rebind replaces an existing IRouterFactory binding instead of adding a second one.
      Kernel.Rebind<IRouterFactory>().To<Connector.Common.Core.RouterFactory>();
    }

    public void OnUnload(IKernel kernel) { }

    public void OnVerifyRequiredModules() { }

    public void StartToRunLoops(CancellationToken cancellationToken)
    {
      try
      {
        var settings = Kernel.Get<IExpressSettings>();
        // A period of 2 becomes 5, 300 becomes 120, and 30 stays 30; the clamped value is written
        // back into the shared settings object.
        settings.ExchangePeriod = settings.ExchangePeriod < MinExchangePeriod ? MinExchangePeriod : settings.ExchangePeriod;
        settings.ExchangePeriod = settings.ExchangePeriod > MaxExchangePeriod ? MaxExchangePeriod : settings.ExchangePeriod;
        global::ExpressPlatform.Core.Logger.Write(string.Format("Создание расписания запуска модуля СФЕРА EDI. Интервал запуска: {0} мин.", settings.ExchangePeriod));
        StdSchedulerFactory schedulerFactory = new StdSchedulerFactory(new NameValueCollection { ["quartz.scheduler.instanceName"] = ModuleName, ["quartz.scheduler.instanceId"] = ModuleName });
        _scheduler = schedulerFactory.GetScheduler();
        _scheduler.Start();
        IJobDetail jodDetail = JobBuilder.Create<EdiExpressJob>().WithIdentity(ModuleName, ModuleName).Build();
        jodDetail.JobDataMap.Put("CancellationToken", cancellationToken);
        // The counter starts at zero and is stored as a long under the key IterationCounterName.
        jodDetail.JobDataMap.Put(IterationCounterName, (long)0);
        // If a firing is missed, the trigger skips it and resumes at the next scheduled time.
        ITrigger trigger = TriggerBuilder.Create()
          .WithIdentity(ModuleName, ModuleName)
          .WithSimpleSchedule(
          s => s.WithIntervalInMinutes(settings.ExchangePeriod)
          .RepeatForever()
          .WithMisfireHandlingInstructionNextWithRemainingCount())
          .Build();
        _scheduler.ScheduleJob(jodDetail, trigger);
      }
      catch (SchedulerException ex)
      {
        // Only SchedulerException is caught here; other exceptions propagate to the caller.
        global::ExpressPlatform.Core.Logger.Error("Ошибка создания расписания запуска модуля СФЕРА EDI", ex, true);
      }
    }

    public void StopToRunLoops()
    {
      _scheduler?.PauseAll();
    }

    public void WaitForLoopsToComplete()
    {
      // Passing true makes Shutdown wait for running jobs to finish.
      _scheduler?.Shutdown(true);
    }

    public System.Windows.Forms.Control GetUserControl()
    {
      return new MainControl(Kernel.Get<IExpressSettings>(), Kernel.Get<ILicensesWorker>(), Kernel.Get<IEcodDatabaseUIFactory>(), Kernel.Get<IRouterFactory>()) { };
    }

    /// <summary>
    /// Returns null if the resource is missing or is not an Image.
    /// </summary>
    public Image GetLogo() => global::ExpressPlatform.Core.Resources.Resource.ResourceManager.GetObject(ModuleName) as Image;
  }
}
