// Stand-in for CoreExtension (the viewer's render engine): helpers to register the scene file
// formats and to deep-copy values.
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using CoreExtension.ParserExtension;
using SharpGL.Serialization;

namespace CoreExtension.HelpersExtension
{
    public static class CoreHelper
    {
        /// <summary>
        /// Registers the viewer's scene formats (3DGENERATOR XML, PelvaTor scene files and OBJ
        /// interiors) with the serialization engine.
        /// </summary>
        public static void ComposeIFileFormats()
        {
            SerializationEngine.Instance.Register(new GeneratorXmlFormat());
            SerializationEngine.Instance.Register(new TRaySceneFormat());
            SerializationEngine.Instance.Register(new ObjFileFormat());
        }
    }

    public static class CloneHelper
    {
        /// <summary>
        /// A deep copy of a serializable object made by a binary round trip.
        /// </summary>
        public static T DeepClone<T>(T value)
        {
            using (var stream = new MemoryStream())
            {
                var formatter = new BinaryFormatter();
                formatter.Serialize(stream, value);
                stream.Position = 0;
                return (T)formatter.Deserialize(stream);
            }
        }
    }
}
