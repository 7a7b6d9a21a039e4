using System;
using System.Globalization;
using System.Runtime.InteropServices;
using System.IO;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// A NCAD Document within a NCAD instance (FMZ/FMC).
    /// </summary>
    [Guid("2FB2B6F8-217A-4f0a-A520-E161EC070B37")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Document : IDocument
    {
        private readonly NcadRemote _ncadRemote;
        private bool _isLoaded;

        internal string _filepath;
        private IntPtr _hwnd;

        /// <summary>
        /// Creates a new uninitalized document instance without window handle.
        /// </summary>
        /// <param name="remote">The associated NcadRemote object.</param>
        /// <returns></returns>
        internal static Document CreateDocument(NcadRemote remote, int docId, string filename)
        {
            return new Document(remote, IntPtr.Zero, filename, docId);
        }

        /// <summary>
        /// Creates a new document instance without window handle.
        /// To take over the current active window, use the GetActiveObject function.
        /// </summary>
        /// <param name="app">The associated application object.</param>
        internal Document(NcadRemote app, int docId)
            : this(app, IntPtr.Zero, "", docId)
        {
        }

        /// <summary>
        /// Creates a new document instance by associating an window handle and filepath.
        /// </summary>
        /// <param name="app">The associated application object.</param>
        /// <param name="filepath">The file path and name.</param>
        internal Document(NcadRemote app, IntPtr hwnd, string filepath)
            : this(app, hwnd, filepath, 0)
        {
        }

        internal Document(NcadRemote app, IntPtr hwnd, string filepath, int docId)
        {
            _hwnd = hwnd;
            _ncadRemote = app;
            SetCurrentFilename(filepath);
            this.DocId = docId;
            // Every constructed document starts as loaded, including ones created without id or
            // handle.
            _isLoaded = true;
        }

        /// <summary>
        /// Sets the initial filename.
        /// </summary>
        /// <param name="name">The name.</param>
        internal void SetInitialFilename(string name)
        {
            InitialFilepath = name;
            _filepath = name;
        }

        /// <summary>
        /// Sets the current filename.
        /// </summary>
        /// <param name="name">The name.</param>
        internal void SetCurrentFilename(string name)
        {
            // The initial path is set once, by the first non-empty name; later calls only change
            // the current path, so InitialFilepath keeps the name the document was opened with.
            if (string.IsNullOrEmpty(InitialFilepath))
            {
                SetInitialFilename(name);
            }
            _filepath = name;
        }

        /// <summary>
        /// Updates the filename using windows handle.
        /// </summary>
        internal void UpdateFilename()
        {
            if (_isLoaded)
            {
                // A known document id is asked directly for its path; the window title is used
                // only when no id exists.
                if (DocId != 0)
                {
                    string filename = _ncadRemote.DocGetFilepath(DocId);
                    if (!string.IsNullOrEmpty(filename))
                    {
                        SetCurrentFilename(filename);
                        return;
                    }
                }
                else
                {
                    IntPtr lhwnd = this.hWnd;
                    if (lhwnd != IntPtr.Zero)
                    {
                        string windowString = Win32Api.GetWindowText(lhwnd);

                        if (!string.IsNullOrEmpty(windowString))
                        {
                            if (windowString.EndsWith(" (CAD/CAM)"))
                            {
                                // The suffix " (CAD/CAM)" is 10 characters long, so stripping it
                                // and appending ".fmc" turns "part (CAD/CAM)" into "part.fmc".
                                SetCurrentFilename(windowString.Substring(0, windowString.Length - 10) + ".fmc");
                                return;
                            }
                            // in case of external call, this flar is not true
                            SetCurrentFilename(windowString);
                            return;
                        }
                    }
                }
            }
            // nothing found
            this.IsLoaded = false;
        }

        internal int Key
        {
            // The document id is the key when positive; otherwise the window handle is truncated
            // to 32 bits to serve as the key, so two windowless documents with id 0 share key 0.
            get => (DocId > 0 ? DocId : hWnd.ToInt32());
        }

        /// <summary>
        /// Called on file close.
        /// </summary>
        internal void OnFileClose()
        {
            this.IsLoaded = false;
        }

        /// <summary>
        /// Called, if the file and therefore the filename has changed.
        /// </summary>
        /// <param name="newFilename">The new filename.</param>
        internal void OnFilenameChanged(string newFilename)
        {
            SetCurrentFilename(newFilename);
        }

        /// <summary>
        /// Gets the document id.
        /// </summary>
        /// <value>
        /// The document id.
        /// </value>
        public int DocId
        {
            get; private set;
        }

        #region IDocument implementation

        /// <summary>
        /// <para>Document.Close</para>
        /// Closes the current document.
        /// </summary>
        /// <param name="mode">Sets witch procedure should be used.</param>
        /// <returns>True on success.</returns>
        /// <example>
        /// The following code closes the 'C:\dok.fmc' document in the current view.
        /// <code>
        /// d.Close(True)
        /// </code>
        /// </example>
        public bool Close(FileCloseMode mode)
        {
            return (IsLoaded && _ncadRemote.DocFileClose(this, mode));
        }

        /// <summary>
        /// <para>Document.Save</para>
        /// Saves a file with the current name. 
        /// This procedure only works when an existing FMC document is opened. 
        /// If the document doesn't contain a name yet or the contents were changed 
        /// by a procedure with the parameter 'Changed', the current name can be assigned via 
        /// 'Document.SaveAs'.
        /// </summary>
        /// <returns>
        /// True if operation was successful, otherwise False.
        /// </returns>
        /// <example>
        /// The following code changes the thickness parameter and saves the file afterwards:
        /// <code>
        /// MM=1000
        /// d.SetParam(&quot;S&quot;,30*MM)
        /// d.Save
        /// </code>
        /// </example>
        public bool Save()
        {
            return (IsLoaded && _ncadRemote.DocFileSave(this));
        }

        /// <summary>
        /// <para>Document.SaveAs</para>
        /// Saves a FMC file under a new name. The NC programs won’t be generated, 
        /// but will be updated if such exist for this file.
        /// </summary>
        /// <param name="filename">
        /// The new filename. Please note: The associated NC programs won’t be renamed.
        /// </param>
        /// <returns>
        /// True if operation was successful, otherwise False.
        /// </returns>
        /// <example>
        /// <para>The following code changes the format of the doument and saves it.</para>
        /// <code>
        /// MM=1000
        /// d.SetParam(&quot;B&quot;,1500*MM)
        /// d.SetParam(&quot;L&quot;,3000*MM)
        /// d.SetParam(&quot;S&quot;,25*MM)
        /// d.GenerateCnc(&quot;C:\obdatix\nca\demos\ment1.sch&quot;,1)
        /// d.SaveAs(&quot;C:\obdatix\nca\demos\new.fmc&quot;)
        /// </code>
        /// </example>
        public bool SaveAs(string filename)
        {
            if (IsLoaded && _ncadRemote.DocFileSaveAs(this, filename))
            {
                // After a successful save under a new name the cached path is refreshed from the
                // running program.
                this.UpdateFilename();
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Saves the viewstate to a file.
        /// </summary>
        /// <param name="viewFilename">filename of the viewstate file</param>
        /// <param name="mode">
        /// NoWindow:  No viewstate file will be written.
        /// FrontView: Only the front view will be saved.
        /// AllViews:  All views will be saved.
        /// </param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        public bool SaveView(string viewFilename, FileViewMode mode)
        {
            // SaveView and SaveView2 both always pass true for NoBitmaps, unlike the SaveView3
            // default of false.
            return SaveView3(viewFilename, mode, 0, 0, true);
        }

        /// <summary>
        /// Saves the viewstate to a file.
        /// </summary>
        /// <param name="viewFilename">filename of the viewstate file</param>
        /// <param name="mode">
        /// NoWindow:  No viewstate file will be written.
        /// FrontView: Only the front view will be saved.
        /// AllViews:  All views will be saved.
        /// </param>
        /// <param name="width">pixel width of the saved image</param>
        /// <param name="height">pixel height of the saved image</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        public bool SaveView2(string viewFilename, FileViewMode mode, int Width, int Height)
        {
            return SaveView3(viewFilename, mode, Width, Height, true);
        }

        /// <summary>
        /// Saves the viewstate to a file.
        /// </summary>
        /// <param name="viewFilename">filename of the viewstate file</param>
        /// <param name="mode">
        /// NoWindow:  No viewstate file will be written.
        /// FrontView: Only the front view will be saved.
        /// AllViews:  All views will be saved.
        /// </param>
        /// <param name="iWidth">pixel width of the saved image</param>
        /// <param name="iHeight">pixel height of the saved image</param>
        /// <param name="NoBitmaps">if set, header files are neglected from converting process</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        public bool SaveView3(string viewFilename, FileViewMode mode, int Width = 0, int Height = 0, bool NoBitmaps = false)
        {
            return (IsLoaded && _ncadRemote.DocSaveView(this, viewFilename, mode, Width, Height, NoBitmaps));
        }

        /// <summary>
        /// <para>Document.GenerateCnc</para>
        /// Processes the actual FMZ or FMC source file to generate the necessary NC program.
        /// </summary>
        /// <param name="SrcFilename">Sets the source filename.</param>
        /// <param name="Maschine">Sets the maschine hardware number.</param>
        /// <returns>
        /// True if operation was successful, otherwise False.
        /// </returns>
        /// <example>
        /// <para>The following code processes the 'meinefmz' file using maschine number 0.</para>
        /// <code>
        /// d.GenerateCnc(&quot;c:\meinefmz.fmz&quot;,0)
        /// </code>
        /// </example>
        public bool GenerateCnc(string SrcFilename, int Maschine)
        {
            if (IsLoaded)
            {
                string[] filenames = _ncadRemote.DocGenerateCnc(this, SrcFilename, Maschine);
                // A run that produces no output files counts as failure even if the call itself
                // returned.
                return (filenames != null && filenames.Length > 0);
            }
            return false;
        }

        public string[] GenerateCnc2(string SrcFilename, int Maschine)
        {
            // Returns null for an unloaded document, distinct from an empty array returned by the
            // program.
            return (IsLoaded ? _ncadRemote.DocGenerateCnc(this, SrcFilename, Maschine) : null);
        }

        /// <summary>
        /// Interprets the CAM commands of a FMZ and creates a FMC file.
        /// </summary>
        /// <param name="filename">filename of the generated CAD file</param>
        /// <param name="Maschine">The doument reads the parameters of this machine</param>
        /// <returns>True if operation was successful, otherwise False</returns>
        public bool GenerateFml(string FmlFilename, int Maschine)
        {
            return (IsLoaded && _ncadRemote.DocGenerateFml(this, FmlFilename, Maschine));
        }

        /// <summary>
        /// <para>Document.PrepareCnc</para>
        /// Simulates the specified NC program and stops at the end.
        /// In order to restart the program execution later, 
        /// the simulation's start procedure must be stopped 
        /// using the 'Document.Stop' procedure.</summary>
        /// <param name="Outfile">Sets the NC filename.</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        /// <example>
        /// <para>The following code starts and stops the simulation immediately.</para>
        /// <code>
        /// d.PrecareCnc(&quot;data&quot;,&quot;nca_tru&quot;,&quot;c:/temp/ment1.hmm&quot;)
        /// d.Stop
        /// </code>
        /// </example>
        public bool PrepareCnc(string Outfile)
        {
            return (IsLoaded && _ncadRemote.DocPrepareCnc(this, Outfile));
        }

        /// <summary>
        /// <para>Document.GenerateDXF</para>
        /// Creates a DXF file from the current document. 
        /// The created DXF file contains the free construction elements 
        /// of the document’s geometry. NC specific contours won’t be exported 
        /// and drillings and millings are exported as their corresponding geometries.
        /// </summary>
        /// <param name="filename">Sets the DXF filename.</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        /// <example>
        /// The following code exports a NC program into a DXF file named &apos;c:\temp\ment1.dxf.&apos;
        /// <code>
        /// d.GenerateDXF &quot;c:\temp\ment1.dxf&quot;
        /// </code>
        /// </example>
        public bool GenerateDXF(string DxfFilename)
        {
            return (IsLoaded && _ncadRemote.DocGenerateDxf(this, DxfFilename));
        }

        /// <summary>
        /// <para>Document.SetParam</para>
        /// Sets a parameter of the document to a new value.
        /// </summary>
        /// <param name="Paramname">Sets the parameter's name.</param>
        /// <param name="Value">Sets the new value.</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        /// <example>
        /// <para>The following code setzt de Material Dickenparameter to 30.</para>
        /// <code>
        /// d.SetParam(&quot;S&quot;,30)
        /// </code>
        /// </example>
        public bool SetParam(string Paramname, string Value)
        {
            // Unlike the file operations, parameter access does not check IsLoaded first.
            return _ncadRemote.DocSetParam(this, Paramname, Value);
        }

        /// <summary>
        /// <para>Document.GetParam</para>
        /// Gets the value of the specified parameter.
        /// </summary>
        /// <param name="Paramname">Sets the parameter's name.</param>
        /// <returns>Holds the parameter's value.</returns>
        /// <example>
        /// <para>The following code setzt de Material Dickenparameter to 30.</para>
        /// <code>
        /// d.SetParam(&quot;S&quot;,30)
        /// </code>
        /// </example>
        public string GetParam(string Paramname)
        {
            return _ncadRemote.DocGetParam(this, Paramname);
        }

        /// <summary>
        /// <para>Document.hWnd</para>
        /// Provides a handle to the document's window.
        /// </summary>
        /// <value>
        /// True if operation was successful, otherwise False.
        /// </value>
        /// <example>
        /// The following code returns the corresponding handle.
        /// <code>
        /// d.hWnd
        /// </code>
        /// </example>
        public IntPtr hWnd
        {
            get
            {
                if (IsLoaded)
                {
                    // The handle is fetched lazily once and then cached until the document is
                    // unloaded.
                    if (_hwnd == IntPtr.Zero)
                    {
                        _hwnd = _ncadRemote.DocGetHwnd(DocId);
                    }
                }
                else
                {
                    // An unloaded document always reports a zero handle, even if one was cached
                    // earlier.
                    _hwnd = IntPtr.Zero;
                }
                return _hwnd;
            }
        }

        /// <summary>
        /// <para>Document.Filepath</para>
        /// Provides the document's current filepath as a string value.
        /// This value will be updated after a saveAs procedure.
        /// </summary>
        /// <value>
        /// Holds the corresponding filepath as a string.
        /// </value>
        /// <example>
        /// The following code returns the filepath.
        /// <code>
        /// d.Filepath
        /// </code>
        /// </example>
        public string Filepath
        {
            get
            {
                // The path is resolved lazily only while empty; once set it is returned as cached
                // and is not refreshed here.
                if (string.IsNullOrEmpty(_filepath))
                {
                    UpdateFilename();
                }
                return _filepath;
            }
        }

        /// <summary>
        /// <para>Document.FileName</para>
        /// Provides the document's current filename as a string value.
        /// </summary>
        /// <example>
        /// The following code returns the corresponding handle.
        /// <code>
        /// d.FileName
        /// </code>
        /// </example>
        public string Filename
        {
            get { return Path.GetFileName(Filepath); }
        }

        /// <summary>
        /// <para>Document.InitialFilepath</para>
        /// Provides the document's initial filepath.
        /// </summary>
        /// <example>
        /// The following code returns the corresponding handle.
        /// <code>
        /// d.InitialFilepath
        /// </code>
        /// </example>
        public string InitialFilepath { get; private set; }

        /// <summary>
        /// <para>Document.InitialFileName</para>
        /// Provides the document's initial filename as a string value.
        /// </summary>
        /// <example>
        /// The following code returns the corresponding handle.
        /// <code>
        /// d.InitialFileName
        /// </code>
        /// </example>
        public string InitialFilename
        {
            get { return Path.GetFileName(this.InitialFilepath); }
        }

        /// <summary>
        /// <para>Document.Activate</para>
        /// Activates the window of an open file.
        /// </summary>
        /// <example>
        /// The following code activates the current document
        /// <code>
        /// d.Activate
        /// </code>
        /// </example>
        public bool Activate() { return _ncadRemote.DocActivate(this, true); }

        /// <summary>
        /// Starts the cam simulation of the current document.
        /// </summary>
        public void StartCamSimulation() { _ncadRemote.DocStartCamSimulation(this); }

        /// <summary>
        /// Starts the cam simulation of the current document and returns status.
        /// </summary>
        public bool StartCamSimulation2() { return _ncadRemote.DocStartCamSimulation(this); }

        /// <summary>
        /// Recalculates the clamps of the current document.
        /// </summary>
        /// <returns>True if operation was successful, otherwise False.</returns>
        public bool RecalcClamps()
        {
            // Recalculation acts on whichever document is active, so this document is activated
            // first; the activation result is not checked.
            this.Activate();
            return _ncadRemote.RecalcClamps();

        }

        /// <summary>
        /// Changes the contour in <code>InContour</code> to have the 
        /// the origin at the left bottom corner plus the <code>WkstFaktor</code>
        /// offset in X any Y axis and writes the result into a FMC file under <code>OutFilename</code>.
        /// Able to simulate if current file is loaded.
        /// </summary>
        /// <param name="InContour">The CAM NC contour.</param>
        /// <param name="OutFilename">The output FMC filename.</param>
        /// <param name="OutContour">The geometry contour elements of the FMC output file.</param>
        /// <param name="bSimulateIfFailed">Flag if simulate process should be starte on current file in noWindow-mode in case of invalid geometry for the desired one.</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        public bool SaveContourFmc(string InContour, string OutFilename, string OutContour, bool bSimulateIfFailed)
        {
            return _ncadRemote.DocSaveContour(this, InContour, OutFilename, OutContour, bSimulateIfFailed);
        }

        /// <summary>
        /// Updates the 'WKStGeometrie' container if the
        /// 'temp_wkst'-box is still located at the origin. If 'TempWkSt' hasn’t be called before, 
        /// the 'WKStGeometry' contour will not be changed.
        /// </summary>
        /// <param name="OutFilename">The gererated FMC out filename in cas of zero-origin position.</param>
        /// <param name="SimulateIfFailed">Hint'to se new CamSimulator functionality</param>
        /// <returns>True if operation was successful, otherwise False.</returns>
        public bool SaveNestContour(string OutFilename, bool SimulateIfFailed = true)
        {
            // A fixed input and output contour name are passed for nesting output.
            return SaveContourFmc("WkStGeometrie", OutFilename, "Kontur", SimulateIfFailed);
        }

        public void ExecuteSimulation()
        {
            _ncadRemote.DocExecuteSimulation(this);
        }

        public bool IsLoaded
        {
            get => _isLoaded;
            internal set
            {
                _isLoaded = value;
                // Unloading clears the id and cached handle, so hWnd and Key cannot refer to a
                // closed document; reloading does not restore them.
                if (!value)
                {
                    // With DocId at 0, a later UpdateFilename falls back to the window-title
                    // branch.
                    DocId = 0;
                    this._hwnd = IntPtr.Zero;
                }
            }
        }
        public string[] CamContourNames { get => _ncadRemote.GetCamContourNames(this); }

        /// <summary>
        /// Any unparsable or missing value reads as 0, so 0 cannot be told apart from a failed
        /// read.
        /// </summary>
        public double Length { get => (Double.TryParse(GetParam("L"), NumberStyles.Any, CultureInfo.InvariantCulture, out Double length)) ? length : 0; }
        public double Width { get => (Double.TryParse(GetParam("B"), NumberStyles.Any, CultureInfo.InvariantCulture, out Double length)) ? length : 0; }
        public double Thickness { get => (Double.TryParse(GetParam("S"), NumberStyles.Any, CultureInfo.InvariantCulture, out Double length)) ? length : 0; }
        public double GetNumParam(string Paramname) { return Double.TryParse(GetParam(Paramname), NumberStyles.Any, CultureInfo.InvariantCulture, out Double value) ? value : 0; }
        public string GetStrParam(string Paramname) { return GetParam(Paramname); }
        /// <summary>
        /// Numbers are written with the invariant culture so the decimal separator is always a dot,
        /// matching how they are parsed back.
        /// </summary>
        public bool SetParam(string Paramname, int Value) { return SetParam(Paramname, Value.ToString(CultureInfo.InvariantCulture)); }
        public bool SetParam(string Paramname, double Value) { return SetParam(Paramname, Value.ToString(CultureInfo.InvariantCulture)); }
        /// <summary>
        /// Booleans are sent as "1" or "0".
        /// </summary>
        public bool SetParam(string Paramname, bool Value) { return SetParam(Paramname, Value ? "1" : "0"); }

        #endregion IDocument implementation
    }
}
