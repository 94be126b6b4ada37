using System.IO;
using System.Xml.Serialization;

namespace Comeleo.Xml.Serialization
{
    /// <summary>
    /// Base of the settings and template files: an object of T is read from and written to an XML file.
    /// </summary>
    public abstract class SerializableObject<T> where T : class
    {
        public static T Load(string path)
        {
            using (var stream = File.OpenRead(path))
            {
                return (T)new XmlSerializer(typeof(T)).Deserialize(stream);
            }
        }

        public void Save(string path)
        {
            using (var stream = File.Create(path))
            {
                new XmlSerializer(typeof(T)).Serialize(stream, this);
            }
        }
    }
}
