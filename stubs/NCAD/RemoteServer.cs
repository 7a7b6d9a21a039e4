// Stand-in for NCAD (see Program.cs): the loopback end of the remote connection. It registers
// with the file NCAD.<process id>.remote in the temp folder ("<port> <main window handle>") and
// takes one message frame at a time (int msg, int wParam, int count, count strings); it answers
// with the WM_COPYDATA frames meant for the remote's MessageForm, then the result frame.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace NCAD
{
    internal sealed class RemoteServer : IDisposable
    {
        internal const int WM_COPYDATA = 0x004A;

        private readonly MainForm _form;
        private readonly TcpListener _listener = new TcpListener(IPAddress.Loopback, 0);
        private readonly string _registration = Path.Combine(Path.GetTempPath(), "NCAD." + Process.GetCurrentProcess().Id + ".remote");

        internal RemoteServer(MainForm form)
        {
            _form = form;
        }

        internal void Start(IntPtr hwnd)
        {
            _listener.Start();
            int port = ((IPEndPoint)_listener.LocalEndpoint).Port;
            File.WriteAllText(_registration, port + " " + hwnd.ToInt64());
            new Thread(Accept) { IsBackground = true }.Start();
        }

        private void Accept()
        {
            try
            {
                while (true)
                {
                    TcpClient client = _listener.AcceptTcpClient();
                    new Thread(() => Serve(client)) { IsBackground = true }.Start();
                }
            }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
        }

        private void Serve(TcpClient client)
        {
            Session session = new Session();
            using (client)
            {
                NetworkStream stream = client.GetStream();
                BinaryReader reader = new BinaryReader(stream, Encoding.UTF8);
                BinaryWriter writer = new BinaryWriter(stream, Encoding.UTF8);
                try
                {
                    while (true)
                    {
                        int msg = reader.ReadInt32();
                        int wParam = reader.ReadInt32();
                        string[] data = new string[reader.ReadInt32()];
                        for (int i = 0; i < data.Length; i++) data[i] = reader.ReadString();

                        List<KeyValuePair<int, string[]>> notes = new List<KeyValuePair<int, string[]>>();
                        string[] result = null;
                        int code = (int)_form.Invoke(new Func<int>(() => _form.Execute(session, msg, wParam, data, notes, out result)));
                        if (session.Remote)
                            foreach (KeyValuePair<int, string[]> note in notes) Write(writer, WM_COPYDATA, note.Key, note.Value);
                        Write(writer, msg, code, result ?? new string[0]);
                        if (session.ExitAfterReply) _form.BeginInvoke(new Action(_form.Close));
                    }
                }
                catch (IOException) { }
                catch (ObjectDisposedException) { }
            }
        }

        private static void Write(BinaryWriter writer, int msg, int wParam, string[] data)
        {
            writer.Write(msg);
            writer.Write(wParam);
            writer.Write(data.Length);
            foreach (string s in data) writer.Write(s ?? string.Empty);
            writer.Flush();
        }

        public void Dispose()
        {
            _listener.Stop();
            File.Delete(_registration);
        }
    }

    /// <summary>
    /// What one remote connection has asked for.
    /// </summary>
    internal sealed class Session
    {
        internal bool Remote;
        internal bool ExitAfterReply;
    }
}
