using System.Xml;
using System.Xml.Serialization;

namespace RalteZo.Utilities.SerializationUtils;

public static class Serializer
{
    public static void SerializeXml(object obj, string path)
    {
        using var writer = new StreamWriter(path);
        new XmlSerializer(obj.GetType()).Serialize(writer, obj);
    }

    /// <summary>
    /// Reads an object of the type from the XML file. With catchExceptions a failure gives null; with
    /// useCanDeserializeToCheck a file whose root does not fit the type gives null.
    /// </summary>
    public static object DeserializeXml(Type type, string path, bool catchExceptions = false, bool useCanDeserializeToCheck = false)
    {
        try
        {
            using var reader = XmlReader.Create(File.OpenRead(path), new XmlReaderSettings { CloseInput = true });
            var serializer = new XmlSerializer(type);
            return useCanDeserializeToCheck && !serializer.CanDeserialize(reader) ? null : serializer.Deserialize(reader);
        }
        catch when (catchExceptions)
        {
            return null;
        }
    }
}
