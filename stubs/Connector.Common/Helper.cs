// Stand-in for the EDI platform's contract (Connector.Common): the platform is not in this repository.
namespace Connector.Common
{
  using System.IO;
  using System.Xml.Serialization;

  public static class Helper
  {
    /// <summary>Reads an object of type T from the XML file at path (XmlSerializer format).</summary>
    public static T DeserializeFromFile<T>(string path)
    {
      using (var stream = File.OpenRead(path))
      {
        return (T)new XmlSerializer(typeof(T)).Deserialize(stream);
      }
    }
  }
}
