namespace ExpressPlatform.Core.Sheduler
{
  using System.Threading;
  using Quartz;

  /// <summary>
  /// The scheduled exchange run. Its data map holds the host's CancellationToken and the run counter;
  /// the counter is kept between runs, and runs never overlap.
  /// </summary>
  [PersistJobDataAfterExecution]
  [DisallowConcurrentExecution]
  public class EdiExpressJob : IJob
  {
    public void Execute(IJobExecutionContext context)
    {
      var data = context.JobDetail.JobDataMap;
      var cancellationToken = (CancellationToken)data["CancellationToken"];
      if (cancellationToken.IsCancellationRequested)
      {
        return;
      }

      var counterName = global::ExpressPlatform.ExpressPlatform.IterationCounterName;
      var iteration = data.GetLong(counterName) + 1;
      data.Put(counterName, iteration);
      Logger.Write(string.Format("Запуск модуля СФЕРА EDI №{0}", iteration));
    }
  }
}
