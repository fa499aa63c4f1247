/*
 * xUnit tests that drive the module the way the host does: a new Ninject kernel with the host's
 * licence and router-factory bindings, then OnLoad, with the module's Quartz scheduler looked up
 * by name in SchedulerRepository. xUnit creates a new class instance, and so a new module, for
 * each test. Dispose waits for the loops and deletes the settings file, so the next test can
 * create the named scheduler again and does not read old settings. The tests cover the bindings,
 * the trigger period taken from the settings file, the job's run counter and cancellation, the
 * user control, the logo and the logging of a second start.
 */
namespace ExpressPlatform.Tests
{
  using System;
  using System.Collections.Generic;
  using System.Diagnostics;
  using System.Drawing;
  using System.IO;
  using System.Linq;
  using System.Threading;
  using System.Windows.Forms;
  using Connector.Common;
  using Connector.Common.Core;
  using global::ExpressPlatform.Core;
  using global::ExpressPlatform.Core.Interfaces;
  using global::ExpressPlatform.Settings;
  using global::ExpressPlatform.UI;
  using Ninject;
  using Quartz;
  using Quartz.Impl;
  using Xunit;

  // The module keeps its kernel in a static and its scheduler under a fixed name: these tests share
  // one class so that they run one after another.
  public class ExpressPlatformTests : IDisposable
  {
    private const string ModuleName = "EdiExpress";
    /// <summary>
    /// The job and its trigger use the module name as both name and group; the host program looks
    /// the job up the same way.
    /// </summary>
    private static readonly JobKey JobKey = new JobKey(ModuleName, ModuleName);

    /// <summary>
    /// The settings file beside the module's assembly, where ExpressSettings is read from; tests
    /// write it and Dispose deletes it.
    /// </summary>
    private readonly string _settingsPath = Path.Combine(
      Path.GetDirectoryName(typeof(ExpressPlatform).Assembly.Location), ExpressSettings.ExpressSettingsFileName);

    private readonly ExpressPlatform _module = new ExpressPlatform();

    private class HostLicensesWorker : ILicensesWorker { }

    /// <summary>
    /// Keeps every traced line; Lines is locked because Trace may also be written from Quartz
    /// worker threads while a test runs.
    /// </summary>
    private class LogLines : TraceListener
    {
      public readonly List<string> Lines = new List<string>();
      public override void Write(string message) { lock (Lines) Lines.Add(message); }
      public override void WriteLine(string message) { lock (Lines) Lines.Add(message); }
    }

    /// <summary>
    /// The host's own bindings are added before OnLoad so the test can check that the module
    /// replaces the router factory binding.
    /// </summary>
    private IKernel Load()
    {
      var kernel = new StandardKernel();
      kernel.Bind<ILicensesWorker>().To<HostLicensesWorker>();
      kernel.Bind<IRouterFactory>().To<RouterFactory>();
      _module.OnLoad(kernel);
      return kernel;
    }

    private static IScheduler Scheduler => SchedulerRepository.Instance.Lookup(ModuleName);

    /// <summary>
    /// Reads the run counter from the stored JobDetail, where PersistJobDataAfterExecution keeps it
    /// between runs.
    /// </summary>
    private static long Runs => Scheduler.GetJobDetail(JobKey).JobDataMap.GetLong(ExpressPlatform.IterationCounterName);

    /// <summary>
    /// Polls every 50 ms for up to 30 seconds, then asserts one last time, so a timeout fails the
    /// test.
    /// </summary>
    private static void WaitFor(Func<bool> condition)
    {
      var deadline = DateTime.UtcNow.AddSeconds(30);
      while (!condition() && DateTime.UtcNow < deadline) Thread.Sleep(50);
      Assert.True(condition());
    }

    public void Dispose()
    {
      _module.WaitForLoopsToComplete();
      File.Delete(_settingsPath);
    }

    [Fact]
    public void OnLoad_BindsTheModulesServices()
    {
      var kernel = Load();

      Assert.IsType<ExpressPlatform>(kernel.Get<IExpressPlatform>());
      Assert.Same(kernel, ((Ninject.Infrastructure.IHaveKernel)_module).Kernel);
      Assert.IsType<EcodDatabase>(kernel.Get<IEcodDatabase>());
      // Two Gets give two instances, so IEcodDatabase must not be bound as a singleton.
      Assert.NotSame(kernel.Get<IEcodDatabase>(), kernel.Get<IEcodDatabase>());
      Assert.IsType<EcodDatabase>(kernel.Get<IEcodDatabaseUIFactory>().GetDatabaseUI(ExchangePlatform.EdiExpress));
      // The module's Rebind replaced the host's router factory binding instead of adding a second one.
      Assert.IsType<ExpressRouter>(kernel.GetAll<IRouterFactory>().Single().GetRouter(ExchangePlatform.EdiExpress));
      // Without a settings file: defaults, read once.
      var settings = kernel.Get<IExpressSettings>();
      // 5 is the value the ExpressSettings constructor sets.
      Assert.Equal(5, settings.ExchangePeriod);
      Assert.Same(settings, kernel.Get<IExpressSettings>());
    }

    [Fact]
    public void StartToRunLoops_SchedulesWithThePeriodFromTheSettingsFileClamped()
    {
      // Each pair is the saved period and the period expected in use: 0 rises to 5 and 300 falls
      // to 120, so the module must keep the period between 5 and 120 minutes.
      foreach (var (saved, used) in new[] { (0, 5), (300, 120) })
      {
        File.WriteAllText(_settingsPath, $"<ExpressSettings><ExchangePeriod>{saved}</ExchangePeriod></ExpressSettings>");
        var kernel = Load();
        _module.StartToRunLoops(CancellationToken.None);

        Assert.Equal(used, kernel.Get<IExpressSettings>().ExchangePeriod);
        var trigger = (ISimpleTrigger)Scheduler.GetTrigger(new TriggerKey(ModuleName, ModuleName));
        Assert.Equal(TimeSpan.FromMinutes(used), trigger.RepeatInterval);
        Assert.Equal(Quartz.Impl.Triggers.SimpleTriggerImpl.RepeatIndefinitely, trigger.RepeatCount);

        _module.StopToRunLoops();
        // Stopping pauses the trigger but keeps it; the scheduler is shut down only by
        // WaitForLoopsToComplete.
        Assert.Equal(TriggerState.Paused, Scheduler.GetTriggerState(trigger.Key));
        // The scheduler is kept before shutdown because the repository lookup may no longer find
        // it afterwards.
        var scheduler = Scheduler;
        _module.WaitForLoopsToComplete();
        Assert.True(scheduler.IsShutdown);
      }
    }

    [Fact]
    public void Job_CountsItsRunsAndDoesNothingOnceCancelled()
    {
      Load();
      using (var cancellation = new CancellationTokenSource())
      {
        _module.StartToRunLoops(cancellation.Token);
        WaitFor(() => Runs == 1);   // the first run fires at once
        // TriggerJob starts an extra run at once instead of waiting a whole period.
        Scheduler.TriggerJob(JobKey);
        WaitFor(() => Runs == 2);   // the count is kept between runs

        // After cancellation the job should return before it increments the counter; the listener
        // reports when that run has finished, so the counter can be checked afterwards.
        cancellation.Cancel();
        var executed = new ManualResetEventSlim();
        Scheduler.ListenerManager.AddJobListener(new JobDone(executed));
        Scheduler.TriggerJob(JobKey);
        Assert.True(executed.Wait(TimeSpan.FromSeconds(30)));
        Assert.Equal(2, Runs);
      }
    }

    /// <summary>
    /// Sets the event when any job has finished executing, whether it returned early or not.
    /// </summary>
    private class JobDone : IJobListener
    {
      private readonly ManualResetEventSlim _executed;
      public JobDone(ManualResetEventSlim executed) { _executed = executed; }
      public string Name => nameof(JobDone);
      public void JobToBeExecuted(IJobExecutionContext context) { }
      public void JobExecutionVetoed(IJobExecutionContext context) { }
      public void JobWasExecuted(IJobExecutionContext context, JobExecutionException jobException) => _executed.Set();
    }

    [Fact]
    public void GetUserControl_ShowsTheExchangePeriod()
    {
      var kernel = Load();
      // The settings are a singleton, so this change must appear in the control built afterwards.
      kernel.Get<IExpressSettings>().ExchangePeriod = 42;

      using (var control = _module.GetUserControl())
      {
        Assert.IsType<MainControl>(control);
        Assert.Contains(control.Controls.Cast<Control>(), c => c.Text.Contains("42"));
      }
    }

    [Fact]
    public void GetLogo_GivesTheModulesImage()
    {
      var logo = _module.GetLogo();

      Assert.NotNull(logo);
      Assert.Equal(new Size(16, 16), logo.Size);
    }

    [Fact]
    public void StartToRunLoops_Twice_LogsTheSchedulerException()
    {
      Load();
      var log = new LogLines();
      Trace.Listeners.Add(log);
      try
      {
        _module.StartToRunLoops(CancellationToken.None);
        // The second start must not throw: Quartz rejects the job that is already scheduled with
        // ObjectAlreadyExistsException, and the module is expected to log that under its error
        // message.
        _module.StartToRunLoops(CancellationToken.None);
      }
      finally
      {
        // Removed in finally so the listener does not collect lines after this test ends.
        Trace.Listeners.Remove(log);
      }

      Assert.Contains(log.Lines, l => l.Contains("Ошибка создания расписания") && l.Contains(nameof(ObjectAlreadyExistsException)));
    }
  }
}
