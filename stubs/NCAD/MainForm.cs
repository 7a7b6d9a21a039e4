// Stand-in for NCAD (see Program.cs): the main window, one MDI child window for each open file,
// and the commands the remote sends.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Windows.Forms;

namespace NCAD
{
    internal sealed class MainForm : Form
    {
        // Window messages and the command ids of NCAD the remote sends.
        private const int WM_GETTEXT = 0x000D;
        private const int WM_SHOWWINDOW = 0x0018;
        private const int WM_GETICON = 0x007F;
        private const int WM_COMMAND = 0x0111;
        private const int WM_SYSCOMMAND = 0x0112;
        private const int WM_MDIACTIVATE = 0x0222;
        private const int SC_MINIMIZE = 0xF020;
        private const int SC_MAXIMIZE = 0xF030;
        private const int CM_EXIT = 0x5ef6;
        private const int CM_FILEOPEN = 0x5f0c;
        private const int CM_FILESAVE = 0x5f0d;
        private const int CM_FILESAVEAS = 0x5f0e;
        private const int CM_FILECLOSE = 0x5f13;
        private const int CM_FILECLOSEALL = 0x5f22;
        private const int CM_FILEOPENREMOTE = 0x5f28;
        private const int CM_NOTIFY_OPENFILES = 0x5f3c;
        private const int CM_GETDOC_HWND = 0x5f73;
        private const int CM_START_REMOTE = 0x74fe;
        private const int CM_STOPP_REMOTE = 0x74ff;
        private const int CM_GET_FILENAME_FROM_ID = 0x7503;

        // Result codes (Win32 error numbers).
        private const int NoError = 0;
        private const int FileNotFound = 0x2;
        private const int WriteFault = 0x1d;
        private const int CallNotImplemented = 0x78;
        private const int NotFound = 1168;

        private sealed class Document
        {
            internal int Id;
            internal string Path;
            internal byte[] Content;
            internal Form Window;
        }

        private readonly Dictionary<int, Document> _documents = new Dictionary<int, Document>();
        private int _lastId;

        internal MainForm(string mainPath)
        {
            MainPath = mainPath;
            Text = "NCAD";
            IsMdiContainer = true;
            Width = 800;
            Height = 600;
        }

        internal string MainPath { get; }

        /// <summary>
        /// Carries out one message; notes get the messages for the remote's MessageForm.
        /// </summary>
        /// <returns>The result code.</returns>
        internal int Execute(Session session, int msg, int wParam, string[] a, List<KeyValuePair<int, string[]>> notes, out string[] result)
        {
            result = new string[0];
            switch (msg)
            {
                case WM_SHOWWINDOW:
                    Visible = wParam != 0;
                    return NoError;
                case WM_GETTEXT:
                    result = new[] { Text };
                    return NoError;
                case WM_GETICON:
                    result = new[] { (Icon?.Handle ?? IntPtr.Zero).ToInt64().ToString(CultureInfo.InvariantCulture) };
                    return NoError;
                case WM_SYSCOMMAND:
                    WindowState = wParam == SC_MINIMIZE ? FormWindowState.Minimized : wParam == SC_MAXIMIZE ? FormWindowState.Maximized : FormWindowState.Normal;
                    Activate();
                    return NoError;
                case WM_MDIACTIVATE:
                    if (!_documents.TryGetValue(wParam, out Document active)) return Error(NotFound, "No document " + wParam, out result);
                    active.Window.Activate();
                    return NoError;
                case WM_COMMAND:
                    return Command(session, wParam, a, notes, out result);
            }
            return Error(CallNotImplemented, "Message " + msg + " is not in the NCAD stand-in.", out result);
        }

        private int Command(Session session, int id, string[] a, List<KeyValuePair<int, string[]>> notes, out string[] result)
        {
            result = new string[0];
            Document doc = null;
            switch (id)
            {
                case CM_START_REMOTE:
                    session.Remote = true;
                    return NoError;
                case CM_STOPP_REMOTE:
                    session.Remote = false;
                    return NoError;
                case CM_EXIT:
                    foreach (Document d in new List<Document>(_documents.Values)) Close(d, notes);
                    session.ExitAfterReply = true;
                    return NoError;
                case CM_NOTIFY_OPENFILES:
                    List<string> files = new List<string>();
                    foreach (Document d in _documents.Values) files.Add(d.Path);
                    result = files.ToArray();
                    return NoError;
                case CM_FILEOPENREMOTE:
                    if (!File.Exists(a[0])) return Error(FileNotFound, "File not found: " + a[0], out result);
                    doc = new Document { Id = ++_lastId, Path = Path.GetFullPath(a[0]), Content = File.ReadAllBytes(a[0]) };
                    doc.Window = new Form { MdiParent = this, Text = Title(doc.Path) };
                    doc.Window.Show();
                    _documents[doc.Id] = doc;
                    notes.Add(Note(CM_FILEOPEN, doc.Path, Id(doc), doc.Window.Handle.ToInt64().ToString(CultureInfo.InvariantCulture)));
                    result = new[] { Id(doc) };
                    return NoError;
                case CM_FILECLOSEALL:
                    foreach (Document d in new List<Document>(_documents.Values))
                    {
                        if (a[0] == "1" && !Write(d, d.Path)) return Error(WriteFault, "Cannot write " + d.Path, out result);
                        Close(d, notes);
                    }
                    return NoError;
            }
            // The commands for one document take its id first.
            if (a.Length == 0 || !int.TryParse(a[0], NumberStyles.Integer, CultureInfo.InvariantCulture, out int docId) || !_documents.TryGetValue(docId, out doc))
            {
                if (id == CM_FILESAVE || id == CM_FILESAVEAS || id == CM_FILECLOSE || id == CM_GETDOC_HWND || id == CM_GET_FILENAME_FROM_ID)
                    return Error(NotFound, "No document " + (a.Length > 0 ? a[0] : string.Empty), out result);
                return Error(CallNotImplemented, "Command " + id + " is not in the NCAD stand-in.", out result);
            }
            switch (id)
            {
                case CM_FILESAVE:
                    return Write(doc, doc.Path) ? NoError : Error(WriteFault, "Cannot write " + doc.Path, out result);
                case CM_FILESAVEAS:
                    string newPath = Path.GetFullPath(a[1]);
                    if (!Write(doc, newPath)) return Error(WriteFault, "Cannot write " + newPath, out result);
                    notes.Add(Note(CM_FILESAVEAS, doc.Path, newPath, Id(doc)));
                    doc.Path = newPath;
                    doc.Window.Text = Title(newPath);
                    return NoError;
                case CM_FILECLOSE:
                    if (a[1] == "1" && !Write(doc, doc.Path)) return Error(WriteFault, "Cannot write " + doc.Path, out result);
                    Close(doc, notes);
                    return NoError;
                case CM_GETDOC_HWND:
                    result = new[] { doc.Window.Handle.ToInt64().ToString(CultureInfo.InvariantCulture) };
                    return NoError;
                case CM_GET_FILENAME_FROM_ID:
                    result = new[] { doc.Path };
                    return NoError;
            }
            return Error(CallNotImplemented, "Command " + id + " is not in the NCAD stand-in.", out result);
        }

        private static string Title(string path)
        {
            return Path.GetFileNameWithoutExtension(path) + " (CAD/CAM)";
        }

        private static string Id(Document doc)
        {
            return doc.Id.ToString(CultureInfo.InvariantCulture);
        }

        private static bool Write(Document doc, string path)
        {
            try
            {
                File.WriteAllBytes(path, doc.Content);
                return true;
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException)
            {
                return false;
            }
        }

        private void Close(Document doc, List<KeyValuePair<int, string[]>> notes)
        {
            _documents.Remove(doc.Id);
            doc.Window.Close();
            notes.Add(Note(CM_FILECLOSE, doc.Path, Id(doc)));
        }

        private static KeyValuePair<int, string[]> Note(int id, params string[] data)
        {
            return new KeyValuePair<int, string[]>(id, data);
        }

        private static int Error(int code, string text, out string[] result)
        {
            result = new[] { text };
            return code;
        }
    }
}
