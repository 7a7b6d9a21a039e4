using System.Collections;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// Enumerable so clients can iterate entries; DispId 0 makes the indexer the default member, so
    /// script clients can write env("name").
    /// </summary>
    [Guid("9845B3FD-42AD-4479-AF69-C502C23269DE")]
    public interface INcadEnvironment : IEnumerable
    {
        /// <summary>
        /// Gets configuration entries
        /// </summary>
        /// <param name="name">Name of configuration entry. Cannot be empty or null</param>
        /// <returns>Specified entry</returns>
        [DispId(0)]
        string this[string name] { get;  }
    }
}
