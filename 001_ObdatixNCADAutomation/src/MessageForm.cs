using System;
using System.Runtime.ConstrainedExecution;
using System.Security.Permissions;
using System.Windows.Forms;

namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// Implements a window for sending and receiving winodows system messages.
    /// </summary>
    [PermissionSet(SecurityAction.Demand, Name = "FullTrust")]
    internal class MessageForm : NativeWindow, IDisposable
    {
        #region Events

        /// <summary>
        /// Decares the delegate prototyp for message processing in NcadRemote.
        /// </summary>
        /// <param name="msg">The message to be procesed.</param>
        /// <returns>true if message has been processed, false if not</returns>
        internal delegate bool MessageFromNcadDelegate(ref Message msg);

        /// <summary>
        /// The event fired in case a Windows message is received and unhandled.
        /// </summary>
        public event MessageFromNcadDelegate MessageFromNcad;

        #endregion Events

        #region Ctor

        /// <summary>
        /// Creates a new instance of this class.
        /// </summary>
        /// <param name="remote">The associated NcadRemote object.</param>
        public MessageForm(NcadRemote remote)
        {
            CreateParams cp = new CreateParams()
            {
                Caption = "MsgReceiver",
                ClassName = "Message",
                X = 100,
                Y = 100,
                Height = 100,
                Width = 100,
                Parent = IntPtr.Zero,
                Style = 0
            };
            // The native handle must exist before messages can arrive; a zero style gives a hidden
            // window used only for message traffic.
            CreateHandle(cp);
            // Every message is forwarded to the remote first.
            MessageFromNcad += new MessageFromNcadDelegate(remote.OnMessageFromNcadEvent);
        }

        #endregion Ctor

        #region Methodes

        /// <summary>
        /// Disposes the MessageForm instance.
        /// </summary>
        public void Dispose()
        {
            // Destroying is skipped when no handle exists, so Dispose can be called more than
            // once.
            if (Handle != IntPtr.Zero)
            {
                DestroyHandle();
            }
        }

        /// <summary>
        /// Processes the messages received in the message loop.
        /// </summary>
        /// <param name="m">The received message.</param>
        [PermissionSet(SecurityAction.Demand, Name = "FullTrust")]
        protected override void WndProc(ref Message m)
        {
            try
            {
                // Only an explicit true from the handler marks the message handled; any other
                // result, or a null event, falls through.
                if (MessageFromNcad?.Invoke(ref m) == true) return;
            }
            catch { }

            base.WndProc(ref m);
        }

        /// <summary>
        /// Takes a message NCAD sent over the loopback connection (NcadConnection), where window
        /// messages between processes are not to be had.
        /// </summary>
        /// <param name="m">The received message.</param>
        internal void Receive(ref Message m)
        {
            WndProc(ref m);
        }

        #endregion Methodes
    }


}
