using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// Starts NCAD, or finds a running one, and drives it by sending it the commands of
    /// NcadCommandIDs. Messages from NCAD come in through the MessageForm.
    /// </summary>
    [Guid("DF02D93C-69EE-45dc-9F86-6CF76EF90079")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Obdatix.NCAD.Automation.NcadRemote")]
    public class NcadRemote : INcadRemote, IDisposable
    {
        #region Data

        private const int WM_GETTEXT = 0x000D;
        private const int WM_SHOWWINDOW = 0x0018;
        private const int WM_GETICON = 0x007F;
        private const int WM_SYSCOMMAND = 0x0112;
        private const int SC_MINIMIZE = 0xF020;
        private const int SC_MAXIMIZE = 0xF030;
        private const int SC_RESTORE = 0xF120;

        private readonly object _sync = new object();
        private readonly Documents _documents = new Documents();
        private Machines _machines;
        private MessageForm _messageForm;
        private NcadConnection _connection;
        private Process _process;
        private string _ncadPath;
        private string _mainPath;
        private bool _visible;
        private FormWindowState _windowState = FormWindowState.Normal;

        #endregion Data

        #region Events

        public event OnFileOpenHandler FileOpened;
        public event OnFileClosedHandler FileClosed;
        public event OnFileRenamedHandler FileRenamed;
        public event OnPostProcessorFinishedHandler PostProcessorFinished;

        #endregion Events

        public NcadRemote()
        {
            CommandTimeout = 30000;
        }

        #region Start and connection

        [Obsolete("Use Start() instead.")]
        public bool Init(string ExePfad, string HauptPfad, bool NewInstance = false)
        {
            return Start(ExePfad, HauptPfad, NewInstance);
        }

        /// <summary>
        /// Takes the paths and connects to a running NCAD unless NewInstance is set; starts none.
        /// </summary>
        public bool InitNoStart(string NcadPath, string MainPath, bool NewInstance = false)
        {
            _ncadPath = NcadPath;
            _mainPath = MainPath;
            if (_messageForm == null) _messageForm = new MessageForm(this);
            if (!NewInstance && !IsRunning)
            {
                Connect(NcadConnection.Find(0));
            }
            return IsRunning;
        }

        /// <summary>
        /// Connects to a running NCAD (unless NewInstance is set) or starts NCAD from NcadPath
        /// (its folder or its exe) with MainPath, and waits until it answers.
        /// </summary>
        public bool Start(string NcadPath, string MainPath, bool NewInstance = false)
        {
            if (InitNoStart(NcadPath, MainPath, NewInstance)) return true;

            string exe = ExePath;
            if (!File.Exists(exe))
            {
                return SetError(NcadRemoteErrors.FileNotFound, "NCAD not found: " + exe);
            }
            ProcessStartInfo info = new ProcessStartInfo(exe, "\"" + MainPath + "\"")
            {
                UseShellExecute = false,
                WorkingDirectory = Path.GetDirectoryName(exe)
            };
            CommandLine = "\"" + exe + "\" " + info.Arguments;
            _process = Process.Start(info);

            Stopwatch watch = Stopwatch.StartNew();
            while (!_process.HasExited && watch.ElapsedMilliseconds < CommandTimeout)
            {
                if (Connect(NcadConnection.Find(_process.Id))) return true;
                System.Threading.Thread.Sleep(100);
            }
            return SetError(NcadRemoteErrors.NotResponding, "NCAD started but does not answer.");
        }

        private string ExePath
        {
            get
            {
                string path = _ncadPath ?? string.Empty;
                return path.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) ? path : Path.Combine(path, "NCAD.exe");
            }
        }

        private bool Connect(NcadConnection connection)
        {
            if (connection == null) return false;
            _connection?.Dispose();
            _connection = connection;
            _documents.Clear();
            _machines = null;
            SetError(NcadRemoteErrors.NoError, string.Empty);
            return true;
        }

        public bool StartRemote()
        {
            return Command(NcadCommandIDs.CM_START_REMOTE, out _, _messageForm?.Handle.ToInt64().ToString(CultureInfo.InvariantCulture));
        }

        public bool StopRemote()
        {
            return Command(NcadCommandIDs.CM_STOPP_REMOTE, out _);
        }

        public bool ExitApplication(ExitMode eMode)
        {
            Process process = IsRunning ? Process.GetProcessById(_connection.ProcessId) : null;
            bool done;
            if (eMode == ExitMode.Kill && process != null)
            {
                process.Kill();
                done = true;
            }
            else
            {
                done = Command(NcadCommandIDs.CM_EXIT, out _);
            }
            if (done)
            {
                process?.WaitForExit(CommandTimeout);
                _connection.Dispose();
                _connection = null;
                foreach (Document doc in _documents) doc.OnFileClose();
                _documents.Clear();
            }
            return done;
        }

        public bool IsRunning
        {
            get
            {
                if (_connection == null || !_connection.Connected) return false;
                try
                {
                    return !Process.GetProcessById(_connection.ProcessId).HasExited;
                }
                catch (ArgumentException)
                {
                    return false;
                }
            }
        }

        public int NcadHWnd { get { return IsRunning ? _connection.Hwnd.ToInt32() : 0; } }

        public NcadRemoteErrors LastErrorCode { get; private set; }

        public string LastErrorText { get; private set; }

        public int CommandTimeout { get; set; }

        public string CommandLine { get; private set; }

        public FileVersionInfo NcadVersion
        {
            get { return File.Exists(ExePath) ? FileVersionInfo.GetVersionInfo(ExePath) : null; }
        }

        public NcadEnvironment Environment
        {
            get
            {
                return new NcadEnvironment(new Dictionary<string, string>
                {
                    { "NcadPath", _ncadPath },
                    { "MainPath", _mainPath },
                    { "CcStation", CcStation },
                });
            }
        }

        public string CcStation { get; private set; }

        public void SetCcStation(string ccStation)
        {
            CcStation = ccStation;
        }

        public void Dispose()
        {
            _connection?.Dispose();
            _connection = null;
            try
            {
                _messageForm?.Dispose();
            }
            catch (InvalidCastException)
            {
                // Mono's DestroyHandle takes every window for a Control; the window goes with the process.
            }
            _messageForm = null;
        }

        #endregion Start and connection

        #region Messages

        private bool SetError(NcadRemoteErrors code, string text)
        {
            LastErrorCode = code;
            LastErrorText = text;
            return code == NcadRemoteErrors.NoError;
        }

        private bool Command(NcadCommandIDs id, out string[] result, params string[] args)
        {
            return Send((int)NcadCommandIDs.WM_COMMAND, (int)id, args, out result);
        }

        /// <summary>
        /// Sends a message to NCAD and waits for its answer; sets LastErrorCode and LastErrorText.
        /// </summary>
        private bool Send(int msg, int wParam, string[] args, out string[] result)
        {
            result = new string[0];
            lock (_sync)
            {
                if (!IsRunning)
                {
                    return SetError(NcadRemoteErrors.NcadNotPresent, "NCAD is not running.");
                }
                try
                {
                    int code = _connection.Send(msg, wParam, args, CommandTimeout, Received, out result);
                    if (code != 0)
                    {
                        string text = result.Length > 0 ? result[0] : ((NcadRemoteErrors)code).ToString();
                        result = new string[0];
                        return SetError((NcadRemoteErrors)code, text);
                    }
                    return SetError(NcadRemoteErrors.NoError, string.Empty);
                }
                catch (IOException ex) when (ex.InnerException is SocketException se && se.SocketErrorCode == SocketError.TimedOut)
                {
                    _connection.Dispose();
                    _connection = null;
                    return SetError(NcadRemoteErrors.SendMessageTimeout, ex.Message);
                }
                catch (IOException ex)
                {
                    _connection.Dispose();
                    _connection = null;
                    return SetError(NcadRemoteErrors.NotResponding, ex.Message);
                }
            }
        }

        /// <summary>
        /// Hands a message NCAD sent to the MessageForm as WM_COPYDATA (dwData = notification).
        /// </summary>
        private void Received(int notification, string[] data)
        {
            if (_messageForm == null) return;
            byte[] text = Encoding.Unicode.GetBytes(string.Join("\n", data) + "\0");
            IntPtr copyData = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(COPYDATASTRUCT)));
            IntPtr buffer = Marshal.AllocHGlobal(text.Length);
            try
            {
                Marshal.Copy(text, 0, buffer, text.Length);
                COPYDATASTRUCT cds = new COPYDATASTRUCT { dwData = new IntPtr(notification), cbData = text.Length, lpData = buffer };
                Marshal.StructureToPtr(cds, copyData, false);
                Message m = Message.Create(_messageForm.Handle, NcadConnection.WM_COPYDATA, _connection.Hwnd, copyData);
                _messageForm.Receive(ref m);
            }
            finally
            {
                Marshal.FreeHGlobal(buffer);
                Marshal.FreeHGlobal(copyData);
            }
        }

        [StructLayout(LayoutKind.Sequential)]
        private struct COPYDATASTRUCT
        {
            public IntPtr dwData;
            public int cbData;
            public IntPtr lpData;
        }

        /// <summary>
        /// Handles the messages NCAD sends: a file was opened, closed, renamed, a post processor
        /// finished.
        /// </summary>
        /// <returns>true if the message has been processed.</returns>
        internal bool OnMessageFromNcadEvent(ref Message m)
        {
            if (m.Msg != NcadConnection.WM_COPYDATA) return false;
            COPYDATASTRUCT cds = (COPYDATASTRUCT)Marshal.PtrToStructure(m.LParam, typeof(COPYDATASTRUCT));
            string[] data = Marshal.PtrToStringUni(cds.lpData).Split('\n');
            switch ((NcadCommandIDs)cds.dwData.ToInt32())
            {
                case NcadCommandIDs.CM_FILEOPEN: // filename, docId, hwnd
                    {
                        int docId = int.Parse(data[1], CultureInfo.InvariantCulture);
                        if (_documents[docId] == null)
                            _documents[docId] = new Document(this, new IntPtr(long.Parse(data[2], CultureInfo.InvariantCulture)), data[0], docId);
                        FileOpened?.Invoke(data[0], docId);
                        return true;
                    }
                case NcadCommandIDs.CM_FILECLOSE: // filename, docId
                    {
                        int docId = int.Parse(data[1], CultureInfo.InvariantCulture);
                        Document doc = _documents[docId];
                        _documents[docId] = null;
                        doc?.OnFileClose();
                        FileClosed?.Invoke(data[0]);
                        return true;
                    }
                case NcadCommandIDs.CM_FILESAVEAS: // old filename, new filename, docId
                    {
                        _documents[int.Parse(data[2], CultureInfo.InvariantCulture)]?.OnFilenameChanged(data[1]);
                        FileRenamed?.Invoke(data[0], data[1]);
                        return true;
                    }
                case NcadCommandIDs.CM_CNC_GENERIEREN: // FMC file, source file, machine number
                    PostProcessorFinished?.Invoke(data[0], data[1], int.Parse(data[2], CultureInfo.InvariantCulture));
                    return true;
            }
            return false;
        }

        #endregion Messages

        #region Window

        public bool Visible
        {
            get { return IsRunning && _visible; }
            set
            {
                if (Send(WM_SHOWWINDOW, value ? 1 : 0, new string[0], out _)) _visible = value;
            }
        }

        public FormWindowState WindowState
        {
            get { return _windowState; }
            set
            {
                int command = value == FormWindowState.Minimized ? SC_MINIMIZE : value == FormWindowState.Maximized ? SC_MAXIMIZE : SC_RESTORE;
                if (Send(WM_SYSCOMMAND, command, new string[0], out _)) _windowState = value;
            }
        }

        public void SetToForeground()
        {
            Send(WM_SYSCOMMAND, SC_RESTORE, new string[0], out _);
        }

        public string ApplicationTitle
        {
            get { return Send(WM_GETTEXT, 0, new string[0], out string[] result) && result.Length > 0 ? result[0] : string.Empty; }
        }

        public IntPtr hIcon
        {
            get { return Send(WM_GETICON, 0, new string[0], out string[] result) && result.Length > 0 ? new IntPtr(long.Parse(result[0], CultureInfo.InvariantCulture)) : IntPtr.Zero; }
        }

        public bool Simulation
        {
            get { return Command(NcadCommandIDs.CM_GETSIMULATION, out string[] result) && result.Length > 0 && result[0] == "1"; }
            set { Command(value ? NcadCommandIDs.CM_SIMULATIONEIN : NcadCommandIDs.CM_SIMULATIONAUS, out _); }
        }

        public bool DirectCommand(string command)
        {
            return Command(NcadCommandIDs.CM_DO_REMOTECOMMAND, out _, command);
        }

        public bool FlushIncludes()
        {
            return Command(NcadCommandIDs.CM_FLUSH_INCLUDES, out _);
        }

        public bool RecalcClamps()
        {
            return Command(NcadCommandIDs.CM_SAUGER_BERECHNEN_2, out _);
        }

        #endregion Window

        #region Documents

        public Document OpenDocument(string Filename, FileOpenMode mode = FileOpenMode.Standard)
        {
            return OpenDocument2(Filename, mode, false);
        }

        public Document OpenDocument2(string Filename, FileOpenMode mode = FileOpenMode.Standard, bool SuppressMRU = false)
        {
            if (!Command(NcadCommandIDs.CM_FILEOPENREMOTE, out string[] result, Filename, ((int)mode).ToString(CultureInfo.InvariantCulture), SuppressMRU ? "1" : "0"))
                return null;
            return AddDocument(result, Filename);
        }

        public Document OpenOrFindDocument(string Filename, FileOpenMode mode = FileOpenMode.Standard)
        {
            return OpenOrFindDocument2(Filename, mode, false);
        }

        public Document OpenOrFindDocument2(string Filename, FileOpenMode mode = FileOpenMode.Standard, bool SuppressMRU = false)
        {
            return GetDocumentByName(Filename) ?? OpenDocument2(Filename, mode, SuppressMRU);
        }

        public Document OpenDocumentFromDxf(string DxfFilename, bool Quiet, DxfOpenMode oMode, string D2fFilename, double DxfSEZ, double DxfZ)
        {
            if (!Command(NcadCommandIDs.CM_DXFFILEOPEN, out string[] result, DxfFilename, Quiet ? "1" : "0", ((int)oMode).ToString(CultureInfo.InvariantCulture),
                D2fFilename, DxfSEZ.ToString(CultureInfo.InvariantCulture), DxfZ.ToString(CultureInfo.InvariantCulture)))
                return null;
            return AddDocument(result, D2fFilename);
        }

        /// <summary>
        /// The document for the id NCAD answered an open with.
        /// </summary>
        private Document AddDocument(string[] result, string filename)
        {
            int docId = int.Parse(result[0], CultureInfo.InvariantCulture);
            if (_documents[docId] == null) _documents[docId] = Document.CreateDocument(this, docId, filename);
            return _documents[docId];
        }

        public bool CloseAll(FileCloseMode mode)
        {
            // NCAD reports each closed file; what it did not report is closed all the same.
            if (!Command(NcadCommandIDs.CM_FILECLOSEALL, out _, ((int)mode).ToString(CultureInfo.InvariantCulture))) return false;
            foreach (Document doc in _documents) doc.OnFileClose();
            _documents.Clear();
            return true;
        }

        public string[] GetOpenFiles()
        {
            return Command(NcadCommandIDs.CM_NOTIFY_OPENFILES, out string[] result) ? result : new string[0];
        }

        public int DocumentCount { get { return _documents.Count; } }

        public Document GetDocumentByIndex(int index)
        {
            return _documents.ByIndex(index);
        }

        public Document GetDocumentByDocId(int docId)
        {
            return _documents[docId];
        }

        public Document GetDocumentByHwnd(IntPtr hWnd)
        {
            foreach (Document doc in _documents)
                if (doc.hWnd == hWnd) return doc;
            return null;
        }

        public Document GetDocumentByName(string Filename, FindOptions option = FindOptions.InitialAndCurrent)
        {
            foreach (Document doc in _documents)
            {
                if ((option & FindOptions.Current) != 0 && SameFile(doc.Filepath, Filename)) return doc;
                if ((option & FindOptions.Initial) != 0 && SameFile(doc.InitialFilepath, Filename)) return doc;
            }
            SetError(NcadRemoteErrors.NotFound, "No open document " + Filename);
            return null;
        }

        private static bool SameFile(string a, string b)
        {
            if (string.IsNullOrEmpty(a) || string.IsNullOrEmpty(b)) return false;
            return string.Equals(Path.GetFullPath(a), Path.GetFullPath(b), StringComparison.OrdinalIgnoreCase);
        }

        public Document GetSimulatedDoc()
        {
            return Command(NcadCommandIDs.CM_GET_SIMULATING_DOCNAME, out string[] result) && result.Length > 0 ? GetDocumentByName(result[0]) : null;
        }

        #endregion Documents

        #region Document commands

        private static string Id(Document doc)
        {
            return doc.DocId.ToString(CultureInfo.InvariantCulture);
        }

        internal string DocGetFilepath(int docId)
        {
            return Command(NcadCommandIDs.CM_GET_FILENAME_FROM_ID, out string[] result, docId.ToString(CultureInfo.InvariantCulture)) && result.Length > 0 ? result[0] : null;
        }

        internal IntPtr DocGetHwnd(int docId)
        {
            return Command(NcadCommandIDs.CM_GETDOC_HWND, out string[] result, docId.ToString(CultureInfo.InvariantCulture)) && result.Length > 0
                ? new IntPtr(long.Parse(result[0], CultureInfo.InvariantCulture)) : IntPtr.Zero;
        }

        internal bool DocFileClose(Document doc, FileCloseMode mode)
        {
            int key = doc.Key;
            if (!Command(NcadCommandIDs.CM_FILECLOSE, out _, Id(doc), ((int)mode).ToString(CultureInfo.InvariantCulture))) return false;
            _documents[key] = null;
            doc.OnFileClose();
            return true;
        }

        internal bool DocFileSave(Document doc)
        {
            return Command(NcadCommandIDs.CM_FILESAVE, out _, Id(doc));
        }

        internal bool DocFileSaveAs(Document doc, string filename)
        {
            if (SameFile(doc.Filepath, filename))
                return SetError(NcadRemoteErrors.SourceAndDestfileAreTheSame, "Source and destination file are the same: " + filename);
            return Command(NcadCommandIDs.CM_FILESAVEAS, out _, Id(doc), filename);
        }

        internal bool DocSaveView(Document doc, string viewFilename, FileViewMode mode, int width, int height, bool noBitmaps)
        {
            return Command(NcadCommandIDs.CM_SAVEVIEW, out _, Id(doc), viewFilename, ((int)mode).ToString(CultureInfo.InvariantCulture),
                width.ToString(CultureInfo.InvariantCulture), height.ToString(CultureInfo.InvariantCulture), noBitmaps ? "1" : "0");
        }

        internal string[] DocGenerateCnc(Document doc, string srcFilename, int machine)
        {
            return Command(NcadCommandIDs.CM_CNC_GENERIEREN, out string[] result, Id(doc), srcFilename, machine.ToString(CultureInfo.InvariantCulture)) ? result : null;
        }

        internal bool DocGenerateFml(Document doc, string fmlFilename, int machine)
        {
            return Command(NcadCommandIDs.CM_CNC_GENERIEREN3, out _, Id(doc), fmlFilename, machine.ToString(CultureInfo.InvariantCulture));
        }

        internal bool DocPrepareCnc(Document doc, string outfile)
        {
            return Command(NcadCommandIDs.CM_CNC_PREPARE, out _, Id(doc), outfile);
        }

        internal bool DocGenerateDxf(Document doc, string dxfFilename)
        {
            return Command(NcadCommandIDs.CM_GENERATEDXF, out _, Id(doc), dxfFilename);
        }

        internal bool DocSetParam(Document doc, string name, string value)
        {
            return Command(NcadCommandIDs.CM_SETPARAM, out _, Id(doc), name, value);
        }

        internal string DocGetParam(Document doc, string name)
        {
            return Command(NcadCommandIDs.CM_GETPARAM, out string[] result, Id(doc), name) && result.Length > 0 ? result[0] : null;
        }

        internal bool DocActivate(Document doc, bool toForeground)
        {
            if (!Send((int)NcadCommandIDs.WM_MDIACTIVATE, doc.DocId, new string[0], out _)) return false;
            if (toForeground) SetToForeground();
            return true;
        }

        internal bool DocStartCamSimulation(Document doc)
        {
            return Command(NcadCommandIDs.CM_RUNCAMSIM, out _, Id(doc));
        }

        internal bool DocExecuteSimulation(Document doc)
        {
            return Command(NcadCommandIDs.CM_RUN_ADVANCEDSIM, out _, Id(doc));
        }

        internal bool DocSaveContour(Document doc, string inContour, string outFilename, string outContour, bool simulateIfFailed)
        {
            return Command(NcadCommandIDs.CM_SAVEKONTUR, out _, Id(doc), inContour, outFilename, outContour, simulateIfFailed ? "1" : "0");
        }

        internal string[] GetCamContourNames(Document doc)
        {
            return Command(NcadCommandIDs.CM_ENUM_KONTUREN, out string[] result, Id(doc)) ? result : new string[0];
        }

        #endregion Document commands

        #region File based (obsolete)

        private Document Find(string FMCFile)
        {
            return GetDocumentByName(FMCFile);
        }

        [Obsolete("Use OpenDocument() instead")]
        public IntPtr FileOpen(string FMCFile, FileOpenMode mode)
        {
            return OpenDocument(FMCFile, mode)?.hWnd ?? IntPtr.Zero;
        }

        [Obsolete("Use Document.Close() instead")]
        public bool FileClose(string FMCFile, FileCloseMode mode) { return Find(FMCFile)?.Close(mode) ?? false; }

        [Obsolete("Use Document.Save() instead")]
        public bool FileSave(string FMCFile) { return Find(FMCFile)?.Save() ?? false; }

        [Obsolete("Use Document.SaveAs() instead")]
        public bool FileSaveAs(string FMCFileOld, string FMCFileNew) { return Find(FMCFileOld)?.SaveAs(FMCFileNew) ?? false; }

        [Obsolete("Use Document.SaveView() instead")]
        public bool SaveView(string FMCFile, string ViewFilename, FileViewMode mode) { return Find(FMCFile)?.SaveView(ViewFilename, mode) ?? false; }

        [Obsolete("Use Document.GenerateCnc() instead")]
        public bool GenerateCnc(string FMCFile, string SrcFile, int nMachine) { return Find(FMCFile)?.GenerateCnc(SrcFile, nMachine) ?? false; }

        [Obsolete("Use Document.PrepareCnc() instead")]
        public bool PrepareCnc(string FMCFile, string OutFile) { return Find(FMCFile)?.PrepareCnc(OutFile) ?? false; }

        [Obsolete("Use Document.GenerateDXF() instead")]
        public bool GenerateDXF(string FmcFile, string DXFFile) { return Find(FmcFile)?.GenerateDXF(DXFFile) ?? false; }

        [Obsolete("Use Document.SetParam() instead")]
        public bool SetParam(string FmcFile, string VarName, string Value) { return Find(FmcFile)?.SetParam(VarName, Value) ?? false; }

        [Obsolete("Use Document.GetParam() instead")]
        public string GetParam(string FmcFile, string VarName) { return Find(FmcFile)?.GetParam(VarName); }

        [Obsolete("Use OpenDocumentFromDxf() instead")]
        public IntPtr DxfFileOpen(string DxfFilename, bool Quiet, DxfOpenMode oMode, string D2fFilename, double DxfSEZ, double DxfZ)
        {
            return OpenDocumentFromDxf(DxfFilename, Quiet, oMode, D2fFilename, DxfSEZ, DxfZ)?.hWnd ?? IntPtr.Zero;
        }

        [Obsolete("Use Document.Filename")]
        public string GetCurrentFilename(string FmcName) { return Find(FmcName)?.Filepath; }

        #endregion File based (obsolete)

        #region Machines

        /// <summary>
        /// The machines NCAD has: four entries each (number, name, path, post processor names).
        /// </summary>
        private Machines LoadMachines()
        {
            if (_machines == null && Command(NcadCommandIDs.CM_GET_MASCHINEN, out string[] result))
            {
                _machines = new Machines();
                for (int i = 0; i + 3 < result.Length; i += 4)
                {
                    int number = int.Parse(result[i], CultureInfo.InvariantCulture);
                    _machines[number] = new Machine(this, number, result[i + 1], result[i + 2], result[i + 3]);
                }
            }
            return _machines ?? new Machines();
        }

        public int MachineCount { get { return LoadMachines().Count; } }

        public Machine GetMachineByIndex(int index)
        {
            return LoadMachines().ByIndex(index);
        }

        public Machine GetMachineByMachineNumber(int MachineNumber)
        {
            return LoadMachines()[MachineNumber];
        }

        internal bool MachineGetActive(Machine machine)
        {
            return Command(NcadCommandIDs.CM_GET_MACHINE_ACTIVE, out string[] result, machine.MachineNumber.ToString(CultureInfo.InvariantCulture)) && result.Length > 0 && result[0] == "1";
        }

        internal bool MachineSetActive(Machine machine, bool active)
        {
            return Command(NcadCommandIDs.CM_SET_MACHINE_ACTIVE, out _, machine.MachineNumber.ToString(CultureInfo.InvariantCulture), active ? "1" : "0");
        }

        public bool ActivateMachine(int MachineNumber, bool Exclusive)
        {
            return Command(NcadCommandIDs.CM_SEL_MASCHINE, out _, MachineNumber.ToString(CultureInfo.InvariantCulture), Exclusive ? "1" : "0");
        }

        #endregion Machines
    }
}
