/*
 * Declares what a host calls on the module: loading and unloading with a Ninject kernel, starting,
 * stopping and awaiting its scheduled loops, and getting its settings control and logo.
 */
namespace ExpressPlatform.Core.Interfaces
{
  using System.Drawing;
  using System.Threading;
  using Ninject;
  using Ninject.Infrastructure;

  /// <summary>What the host calls on the module.</summary>
  public interface IExpressPlatform : IHaveKernel
  {
    string Name { get; }

    void OnLoad(IKernel kernel);

    void OnUnload(IKernel kernel);

    void OnVerifyRequiredModules();

    void StartToRunLoops(CancellationToken cancellationToken);

    void StopToRunLoops();

    void WaitForLoopsToComplete();

    System.Windows.Forms.Control GetUserControl();

    Image GetLogo();
  }
}
