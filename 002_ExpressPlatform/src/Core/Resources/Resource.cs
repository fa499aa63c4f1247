/*
 * Creates, on first access, a ResourceManager for the module assembly's embedded resources named
 * ExpressPlatform.Core.Resources.Resource, and returns that same instance on every later access.
 */
namespace ExpressPlatform.Core.Resources
{
  using System.Resources;

  /// <summary>The module's resources (Resource.resx).</summary>
  public static class Resource
  {
    private static ResourceManager _resourceManager;

    public static ResourceManager ResourceManager
    {
      get
      {
        if (_resourceManager == null)
        {
          _resourceManager = new ResourceManager("ExpressPlatform.Core.Resources.Resource", typeof(Resource).Assembly);
        }

        return _resourceManager;
      }
    }
  }
}
