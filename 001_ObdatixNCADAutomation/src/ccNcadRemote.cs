using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation {
    /// <summary>
    /// Values from 0x1 to 1723 follow the Win32 system error numbers of the same meaning, so a raw
    /// Win32 result can be cast to this type.
    /// </summary>
    public enum NcadRemoteErrors {
        NoError = 0,
        CommandUnknown = 0x1,
        FileNotFound = 0x2,
        AccessDenied = 0x5,
        InvalidData = 0xd,
        NotReady = 0x15,
        BadCommand = 0x16,
        WriteFault = 0x1d,
        ReadFault = 0x1e,
        CannotMake = 0x52,
        CallNotImplemented = 0x78,
        InvalidName = 0x7b,
        BadArguments = 160,
        NotFound = 1168,
        RPC_S_SERVER_TOO_BUSY = 1723, // E.g. while a dialogbox is shown
        InternalError = 0x4002,				// Unrecoverable, need to restart CAD...

        // Negative value -> added by the remote tool
        SendMessageTimeout = -2,			// SendMessage timeout. Maybe NCAD has a modal dialog open...
        NotResponding = -1,					// Got no response after SendMessage. Maybe NCAD has a modalDialog open...

        /// <summary>
        /// Tool-specific codes start at 0x4002, clear of the Win32 values above.
        /// </summary>
        SourceAndDestfileAreTheSame = 0x4003,
        NcadNotPresent = 0x4004,
    }

    /// <summary>
    /// These callback types are hidden from COM clients.
    /// </summary>
    [ComVisible(false)]
    public delegate void OnFileOpenHandler(string Filename, int DocId);
    [ComVisible(false)]
    public delegate void OnFileClosedHandler(string Filename);
    [ComVisible(false)]
    public delegate void OnFileRenamedHandler(string oldFilename, string newFilename);
    [ComVisible(false)]
    public delegate void OnPostProcessorFinishedHandler(string FMCFile, string SrcFile, int MNr);
}
