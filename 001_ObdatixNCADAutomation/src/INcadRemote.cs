/*
 * Declares the COM contract for driving the NCAD application remotely and the dispatch interface
 * through which it reports events back. INcadRemote covers starting and stopping the application,
 * opening, finding and closing documents, machine selection, error reporting and window state.
 * Members marked Obsolete take a file name to pick the document, and their messages name the
 * Document-based replacement. The Document objects that lookups and opens return carry the
 * per-document work. INcadRemoteEvents is dispatch-only, so listeners are bound by DispId.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Obdatix.NCAD.Automation
{
    #region COM - Interfaces
    // Serves as a delegate for the extended message loop
    internal delegate bool MessageFromNcadDelegate(ref System.Windows.Forms.Message m);

    [Guid("DF02D93C-69EE-45dc-9F86-6CF76EF90078")]
    public interface INcadRemote
    {
        /// <summary>
        /// DispIds here do not follow declaration order: ExitApplication holds 2 and Init holds 1.
        /// Reordering declarations is harmless, but changing a number changes which member a caller
        /// using that number reaches.
        /// </summary>
        [DispId(2)]
        bool ExitApplication(ExitMode eMode);

        [DispId(1)]
        [Obsolete("Use Start() instead.")]
        bool Init([In] string ExePfad, [In] string HauptPfad, [In] bool NewInstance = false);

        /// <summary>
        /// Returns a raw IntPtr rather than the Document wrapper that OpenDocument returns.
        /// </summary>
        [DispId(3)]
        [Obsolete("Use OpenDocument() instead")]
        IntPtr FileOpen([In] string FMCFile, [In] FileOpenMode mode);
        [DispId(4)]
        [Obsolete("Use Document.Close() instead")]
        bool FileClose([In] string FMCFile, [In] FileCloseMode mode);
        [DispId(5)]
        [Obsolete("Use Document.Save() instead")]
        bool FileSave([In] string FMCFile);
        [DispId(6)]
        [Obsolete("Use Document.SaveAs() instead")]
        bool FileSaveAs([In] string FMCFileOld, [In] string FMCFileNew);
        [DispId(7)]
        [Obsolete("Use Document.SaveView() instead")]
        bool SaveView([In] string FMCFile, [In] string ViewFilename, [In] FileViewMode mode);
        [DispId(8)]
        [Obsolete("Use Document.GenerateCnc() instead")]
        bool GenerateCnc([In] string FMCFile, [In] string SrcFile, [In] int nMachine);
        [DispId(9)]
        [Obsolete("Use Document.PrepareCnc() instead")]
        bool PrepareCnc([In] string FMCFile, [In] string OutFile);
        [DispId(22)]
        [Obsolete("Use Document.GenerateDXF() instead")]
        bool GenerateDXF([In] string FmcFile, [In] string DXFFile);
        [DispId(23)]
        [Obsolete("Use Document.SetParam() instead")]
        bool SetParam([In] string FmcFile, [In] string VarName, [In] string Value);
        [DispId(24)]
        [Obsolete("Use Document.GetParam() instead")]
        string GetParam([In] string FmcFile, [In] string VarName);

        /// <summary>
        /// Takes the same argument list as OpenDocumentFromDxf, which returns a Document instead of
        /// an IntPtr.
        /// </summary>
        [DispId(25)]
        [Obsolete("Use OpenDocumentFromDxf() instead")]
        IntPtr DxfFileOpen([In] string DxfFilename, [In] bool Quiet, [In] DxfOpenMode oMode,
            [In] string D2fFilename, [In] double DxfSEZ, [In] double DxfZ);

        [DispId(34)]
        [Obsolete("Use Document.Filename")]
        string GetCurrentFilename([In] string FmcName);

        [DispId(10)]
        string[] GetOpenFiles();

        /// <summary>
        /// Exposed as an int, whereas hIcon and GetDocumentByHwnd use IntPtr.
        /// </summary>
        [DispId(11)]
        int NcadHWnd { get; }

        [DispId(14)]
        bool StartRemote();

        [DispId(15)]
        bool StopRemote();

        [DispId(16)]
        NcadRemoteErrors LastErrorCode { get; }

        [DispId(17)]
        string LastErrorText { get; }

        [DispId(21)]
        bool CloseAll([In] FileCloseMode mode);

        [DispId(20)]
        bool DirectCommand([In] string command);

        [DispId(28)]
        bool Simulation { get; set; }

        [DispId(29)]
        bool Visible { get; set; }

        /// <summary>
        /// Omitting option uses FindOptions.InitialAndCurrent, and IDocument exposes both an
        /// InitialFilename and a Filename.
        /// </summary>
        [DispId(30)]
        Document GetDocumentByName([In] string Filename, [In] FindOptions option = FindOptions.InitialAndCurrent);

        [DispId(31)]
        Document GetDocumentByHwnd([In] IntPtr hWnd);

        [DispId(32)]
        Document OpenDocument([In] string Filename, [In] FileOpenMode mode = FileOpenMode.Standard);

        [DispId(33)]
        Document OpenDocumentFromDxf([In] string DxfFilename, [In] bool Quiet, [In] DxfOpenMode oMode,
            [In] string D2fFilename, [In] double DxfSEZ, [In] double DxfZ);

        [DispId(35)]
        bool IsRunning { get; }

        [DispId(36)]
        bool FlushIncludes();

        [DispId(37)]
        FormWindowState WindowState { get; set; }

        [DispId(38)]
        void SetToForeground();

        [DispId(39)]
        Document OpenOrFindDocument([In] string Filename, [In] FileOpenMode mode = FileOpenMode.Standard);

        [DispId(40)]
        bool ActivateMachine(int MachineNumber, bool Exclusive);

        [DispId(41)]
        int MachineCount { get; }

        [DispId(42)]
        Machine GetMachineByIndex(int index);

        [DispId(43)]
        Machine GetMachineByMachineNumber(int MachineNumber);

        [DispId(44)]
        Document GetSimulatedDoc();

        [DispId(45)]
        IntPtr hIcon { get; }

        [DispId(46)]
        String ApplicationTitle { get; }

        [DispId(47)]
        int DocumentCount { get; }

        [DispId(48)]
        Document GetDocumentByIndex(int index);

        /// <summary>
        /// InitNoStart and Start take the same arguments as the obsolete Init, with NewInstance
        /// defaulting to false.
        /// </summary>
        [DispId(49)]
        bool InitNoStart([In] string NcadPath, [In] string MainPath, [In] bool NewInstance = false);

        [DispId(50)]
        bool Start([In] string NcadPath, [In] string MainPath, [In] bool NewInstance = false);

        [DispId(51)]
        bool RecalcClamps();

        /// <summary>
        /// OpenDocument2 and OpenOrFindDocument2 repeat their predecessors' arguments and add
        /// SuppressMRU, which defaults to false, so existing argument lists stay valid.
        /// </summary>
        [DispId(52)]
        Document OpenDocument2([In] string Filename, [In] FileOpenMode mode = FileOpenMode.Standard, [In] bool SuppressMRU = false);

        [DispId(53)]
        Document OpenOrFindDocument2([In] string Filename, [In] FileOpenMode mode = FileOpenMode.Standard, [In] bool SuppressMRU = false);

        /// <summary>
        /// Read through this property but written through SetCcStation below rather than through a
        /// setter.
        /// </summary>
        [DispId(54)]
        string CcStation { get; }
        [DispId(55)]
        void SetCcStation(string ccStation);

        [DispId(56)]
        FileVersionInfo NcadVersion { get; }

        [DispId(57)]
        String CommandLine { get; }

        [DispId(58)]
        NcadEnvironment Environment { get; }

        /// <summary>
        /// Matches the DocId property that IDocument exposes.
        /// </summary>
        [DispId(59)]
        Document GetDocumentByDocId(int docId);

        /// <summary>
        /// A read-write Int32 setting, one of the few settable properties here alongside
        /// Simulation, Visible and WindowState.
        /// </summary>
        [DispId(60)]
        Int32 CommandTimeout { get; set; }
    }
    #endregion

    #region Callback - Interfaces
    /// <summary>
    /// InterfaceIsIDispatch makes this a dispatch-only interface, so event sinks are called through
    /// the DispIds below rather than through a vtable.
    /// </summary>
    [Guid("D8452238-4A3A-4c18-8FF3-8022A33D5DA7")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface INcadRemoteEvents
    {
        [DispId(1)]
        void FileOpened(String Filename, IntPtr hwnd);

        [DispId(2)]
        void FileClosed(String Filename);

        [DispId(3)]
        void FileRenamed(String oldFilename, String newFilename);

        /// <summary>
        /// Reports the document file, the output source file and MNr for a finished post-processor
        /// run.
        /// </summary>
        [DispId(4)]
        void PostProcessorFinished(String FMCFile, String SrcFile, Int32 MNr);
    }
    #endregion
}
