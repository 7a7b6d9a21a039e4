using System;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation
{

    /// <summary>
    /// A NCA Maschine object.
    /// </summary>
    [Guid("16071CCF-E84C-42c0-8015-0A8841112F06")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Machine : IMachine
    {
        #region Data

        internal NcadRemote _remote;

        #endregion Data

        #region Ctor

        /// <summary>
        /// The machine constructor.
        /// </summary>
        /// <param name="ncadRemote">The X remote.</param>
        internal Machine(NcadRemote ncadRemote)
        {
            _remote = ncadRemote;
        }

        /// <summary>
        /// The machine constructor.
        /// </summary>
        /// <param name="ncadRemote">The X remote.</param>
        /// <param name="machineNumber">The machine number.</param>
        /// <param name="name">The name.</param>
        /// <param name="path">The file path.</param>
        /// <param name="ppName">The post processor name.</param>
        internal Machine(NcadRemote ncadRemote, int machineNumber, string name, string path, string ppName)
            : this(ncadRemote)
        {
            // Identity values are fixed at construction and are not re-read from the running
            // program.
            MachineNumber = machineNumber;
            Name = name;
            MachinePath = path;
            PostProcessorName = ppName;
        }

        #endregion Ctor

        #region IMachine Members

        /// <summary>
        /// Gets the machine number.
        /// </summary>
        public int MachineNumber { get; }

        /// <summary>
        /// Gets the name.
        /// </summary>
        public string Name { get; }

        /// <summary>
        /// Gets the machine path.
        /// </summary>
        public string MachinePath { get; }

        /// <summary>
        /// Gets the name of the post processor.
        /// </summary>
        public string PostProcessorName { get; }

        /// <summary>
        /// Gets or sets whether this machine shall generate NC programs.
        /// </summary>
        public bool Active
        {
            get
            {
                // The active state is not cached; every read and write goes to the running
                // program.
                return _remote.MachineGetActive(this);
            }
            set
            {
                _remote.MachineSetActive(this, value);
            }
        }

        public bool ActivateExclusive()
        {
            // Passes true as the second argument, where Active's setter goes through
            // MachineSetActive instead; it is identified by number rather than by this object.
            return _remote.ActivateMachine(MachineNumber, true);
        }

        #endregion IMachine Members
    }
}
