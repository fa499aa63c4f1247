// Stand-in for the EDI platform's host program (the platform is not in this repository). It does the
// host's part for the module and no more, printing what each call gave:
// kernel with the host's own bindings, new module, OnLoad, StartToRunLoops, wait for the job's first
// run, StopToRunLoops, WaitForLoopsToComplete, GetUserControl, GetLogo.
// Run: xvfb-run -a mono ExpressHost.exe   (GetUserControl needs a display for WinForms)
namespace ExpressHost
{
  using System;
  using System.Diagnostics;
  using System.Threading;
  using System.Windows.Forms;
  using Connector.Common;
  using Connector.Common.Core;
  using Ninject;
  using Quartz.Impl;

  internal class HostLicensesWorker : ILicensesWorker
  {
  }

  internal static class Program
  {
    // The module's scheduler and job are named after the module.
    private const string ModuleName = "EdiExpress";

    private static int Main()
    {
      Trace.Listeners.Add(new ConsoleTraceListener());

      var kernel = new StandardKernel();
      kernel.Bind<ILicensesWorker>().To<HostLicensesWorker>();
      kernel.Bind<IRouterFactory>().To<RouterFactory>();

      var module = new ExpressPlatform.ExpressPlatform();
      Console.WriteLine("Module: " + module.Name);
      module.OnLoad(kernel);
      Console.WriteLine("OnLoad: router for {0} = {1}", ExchangePlatform.EdiExpress,
        kernel.Get<IRouterFactory>().GetRouter(ExchangePlatform.EdiExpress).GetType().FullName);

      using (var cancellation = new CancellationTokenSource())
      {
        module.StartToRunLoops(cancellation.Token);
        var scheduler = SchedulerRepository.Instance.Lookup(ModuleName);
        Console.WriteLine("StartToRunLoops: scheduler {0}", scheduler == null ? "missing" : "started");
        long runs = 0;
        var deadline = DateTime.UtcNow.AddSeconds(60);
        while (scheduler != null && runs == 0 && DateTime.UtcNow < deadline)
        {
          Thread.Sleep(100);
          runs = scheduler.GetJobDetail(new Quartz.JobKey(ModuleName, ModuleName)).JobDataMap.GetLong(ExpressPlatform.ExpressPlatform.IterationCounterName);
        }
        Console.WriteLine("Job runs: {0}", runs);

        cancellation.Cancel();
        module.StopToRunLoops();
        Console.WriteLine("StopToRunLoops: done");
        module.WaitForLoopsToComplete();
        Console.WriteLine("WaitForLoopsToComplete: scheduler shut down = {0}", scheduler != null && scheduler.IsShutdown);

        using (Control control = module.GetUserControl())
        {
          Console.WriteLine("GetUserControl: {0}", control.GetType().FullName);
          foreach (Control child in control.Controls)
          {
            Console.WriteLine("  {0}: {1}", child.Name, child.Text);
          }
        }

        var logo = module.GetLogo();
        Console.WriteLine("GetLogo: {0}", logo == null ? "none" : logo.Width + "x" + logo.Height);
        return runs > 0 && logo != null ? 0 : 1;
      }
    }
  }
}
