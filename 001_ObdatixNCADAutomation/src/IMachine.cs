using System;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// Defines a COM wrapper object for a machine description.
    /// </summary>
    [Guid("16071CCF-E84C-42c0-8015-0A8841112F05")]
    public interface IMachine
    {
        /// <summary>
        /// Returns the zero based index of the machine
        /// </summary>
        [DispId(1)]
        int MachineNumber { get; }

        /// <summary>
        /// Returns the name of machine as configured in the description file (*.mac).
        /// </summary>
        [DispId(2)]
        string Name { get; }

        /// <summary>
        /// Returns the path of the machine configuration file.
        /// </summary>
        [DispId(3)]
        string MachinePath { get; }

        /// <summary>
        /// Returns the name of the post processor(s). If more than one, the names are semicolon separated.
        /// </summary>
        [DispId(4)]
        string PostProcessorName { get; }

        /// <summary>
        /// Get/set the activation flag for the control representing this machine
        /// </summary>
        [DispId(5)]
        bool Active { get; set; }

        /// <summary>
        /// Exclusively activates the corresponding control. No other machine control will be activated.
        /// </summary>
        /// <returns>The Value indicates successful activation</returns>
        [DispId(6)]
        bool ActivateExclusive();
    }
}
