namespace ExpressPlatform.Core
{
  using System;
  using System.Diagnostics;

  /// <summary>Writes the module's log through System.Diagnostics.Trace (the host adds its listeners).</summary>
  public static class Logger
  {
    public static void Write(string message)
    {
      Trace.WriteLine(string.Format("{0:yyyy-MM-dd HH:mm:ss} {1}", DateTime.Now, message));
      Trace.Flush();
    }

    /// <summary>Logs an error with the exception's type and message, or with all of it (stack trace included) when withStackTrace.</summary>
    public static void Error(string message, Exception exception, bool withStackTrace)
    {
      var details = withStackTrace ? exception.ToString() : exception.GetType().FullName + ": " + exception.Message;
      Write(string.Format("ОШИБКА: {0}{1}{2}", message, Environment.NewLine, details));
    }
  }
}
