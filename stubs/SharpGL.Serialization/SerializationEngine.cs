// Stand-in for SharpGL.Serialization (SharpGL's scene file loading and saving). The engine holds
// the file formats registered with it and picks one by the file's extension; the formats
// themselves (the viewer's scene files) are registered by the render engine's
// CoreHelper.ComposeIFileFormats.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using SharpGL.SceneGraph;

namespace SharpGL.Serialization
{
    /// <summary>
    /// A scene file format: the extensions it reads and writes, and the reading and writing.
    /// </summary>
    public interface IFileFormat
    {
        /// <summary>
        /// Extensions without the dot, e.g. "xml".
        /// </summary>
        string[] FileTypes { get; }

        string Filter { get; }

        Scene LoadData(string path);

        bool SaveData(Scene scene, string path);
    }

    public class SerializationEngine
    {
        private static readonly SerializationEngine _instance = new SerializationEngine();

        public static SerializationEngine Instance => _instance;

        public List<IFileFormat> FileFormats { get; } = new List<IFileFormat>();

        /// <summary>
        /// Adds a format unless one of the same type is already registered.
        /// </summary>
        public void Register(IFileFormat format)
        {
            lock (FileFormats)
            {
                if (FileFormats.All(f => f.GetType() != format.GetType()))
                {
                    FileFormats.Add(format);
                }
            }
        }

        public IFileFormat GetFormatForPath(string path)
        {
            string extension = Path.GetExtension(path ?? string.Empty).TrimStart('.');
            lock (FileFormats)
            {
                return FileFormats.FirstOrDefault(f => f.FileTypes.Any(t => string.Equals(t, extension, StringComparison.OrdinalIgnoreCase)));
            }
        }

        private static readonly NLog.Logger Logger = NLog.LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Loads the scene with the format registered for the file's extension; null (and a
        /// warning in the log) when no format reads it or the file cannot be read.
        /// </summary>
        public Scene LoadScene(string path)
        {
            var format = GetFormatForPath(path);
            if (format == null)
            {
                Logger.Warn("No scene format reads " + path);
                return null;
            }
            try
            {
                return format.LoadData(path);
            }
            catch (Exception ex)
            {
                Logger.Warn(ex, "Scene file " + path + " cannot be read");
                return null;
            }
        }

        /// <summary>
        /// Saves the scene; false when no format writes the extension or writing fails.
        /// </summary>
        public bool SaveScene(Scene scene, string path)
        {
            var format = GetFormatForPath(path);
            if (format == null)
            {
                Logger.Warn("No scene format writes " + path);
                return false;
            }
            try
            {
                return format.SaveData(scene, path);
            }
            catch (Exception ex)
            {
                Logger.Warn(ex, "Scene file " + path + " cannot be written");
                return false;
            }
        }

        public string Filter
        {
            get
            {
                lock (FileFormats)
                {
                    return string.Join("|", FileFormats.Select(f => f.Filter));
                }
            }
        }
    }
}
