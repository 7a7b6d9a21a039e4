using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// The way window messages travel between NcadRemote and NCAD where user32 window messages
    /// between processes are not to be had (Mono): loopback TCP only.
    /// A running NCAD registers itself with the file NCAD.&lt;process id&gt;.remote in the temp
    /// folder ("&lt;port&gt; &lt;main window handle&gt;"); that stands for FindWindow/EnumWindows.
    /// Every message is one frame: int msg, int wParam, int count, count strings (BinaryWriter).
    /// NCAD answers a message with the frames it sends to the MessageForm meanwhile
    /// (WM_COPYDATA, wParam = notification, strings = its data), then one frame that echoes the
    /// message, wParam = result code (NcadRemoteErrors), strings = results.
    /// </summary>
    internal sealed class NcadConnection : IDisposable
    {
        internal const int WM_COPYDATA = 0x004A;
        internal const string RegistrationPattern = "NCAD.*.remote";

        private readonly TcpClient _client;
        private readonly BinaryReader _reader;
        private readonly BinaryWriter _writer;

        private NcadConnection(TcpClient client, int processId, IntPtr hwnd)
        {
            _client = client;
            NetworkStream stream = client.GetStream();
            _reader = new BinaryReader(stream, Encoding.UTF8);
            _writer = new BinaryWriter(stream, Encoding.UTF8);
            ProcessId = processId;
            Hwnd = hwnd;
        }

        /// <summary>The process id of the NCAD instance reached.</summary>
        internal int ProcessId { get; }

        /// <summary>The handle of NCAD's main window.</summary>
        internal IntPtr Hwnd { get; }

        internal bool Connected { get { return _client.Connected; } }

        /// <summary>
        /// Finds a running NCAD and connects to it: the one with the given process id, or any
        /// one for 0.
        /// </summary>
        internal static NcadConnection Find(int processId)
        {
            string pattern = processId != 0 ? "NCAD." + processId + ".remote" : RegistrationPattern;
            foreach (string file in Directory.GetFiles(Path.GetTempPath(), pattern))
            {
                try
                {
                    int pid = int.Parse(Path.GetFileName(file).Split('.')[1]);
                    Process.GetProcessById(pid);
                    string[] parts = File.ReadAllText(file).Split(' ');
                    TcpClient client = new TcpClient();
                    client.Connect(IPAddress.Loopback, int.Parse(parts[0]));
                    return new NcadConnection(client, pid, new IntPtr(long.Parse(parts[1])));
                }
                catch (Exception)
                {
                    // not running (any more) or not ready yet
                }
            }
            return null;
        }

        /// <summary>
        /// Sends a message and waits for NCAD's answer; each message NCAD sends meanwhile goes to
        /// received.
        /// </summary>
        /// <returns>The result code NCAD answers.</returns>
        internal int Send(int msg, int wParam, string[] data, int timeout, Action<int, string[]> received, out string[] result)
        {
            _client.ReceiveTimeout = timeout;
            Write(_writer, msg, wParam, data);
            while (true)
            {
                int answerMsg = Read(_reader, out int answerParam, out result);
                if (answerMsg == WM_COPYDATA && msg != WM_COPYDATA)
                    received(answerParam, result);
                else
                    return answerParam;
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

        private static int Read(BinaryReader reader, out int wParam, out string[] data)
        {
            int msg = reader.ReadInt32();
            wParam = reader.ReadInt32();
            data = new string[reader.ReadInt32()];
            for (int i = 0; i < data.Length; i++) data[i] = reader.ReadString();
            return msg;
        }

        public void Dispose()
        {
            _client.Close();
        }
    }
}
