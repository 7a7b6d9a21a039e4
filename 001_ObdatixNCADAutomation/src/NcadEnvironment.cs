using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// The configuration entries of the NCAD instance a NcadRemote drives.
    /// </summary>
    [Guid("9845B3FD-42AD-4479-AF69-C502C23269DF")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NcadEnvironment : INcadEnvironment
    {
        private readonly Dictionary<string, string> _entries = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        internal NcadEnvironment(IDictionary<string, string> entries)
        {
            foreach (KeyValuePair<string, string> entry in entries)
                _entries[entry.Key] = entry.Value;
        }

        public string this[string name]
        {
            get
            {
                if (string.IsNullOrEmpty(name)) throw new ArgumentException("Name of configuration entry cannot be empty or null", "name");
                return _entries.TryGetValue(name, out string value) ? value : null;
            }
        }

        public IEnumerator GetEnumerator()
        {
            return _entries.GetEnumerator();
        }
    }
}
