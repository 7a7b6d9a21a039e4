// Stand-in for the licensing, logging and string-table parts of the devDept.Eyeshot CAD control (not
// served by any registry). StringLookup stands for the control's hidden string table: it decodes
// nothing and gives back only the number it was asked for.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("devDept.Eyeshot.Entities")]

/// <summary>Hidden strings of the control: the stand-in returns the string's number, never a text.</summary>
public static class StringLookup
{
    public static string GetString(int id) => id.ToString(CultureInfo.InvariantCulture);
}

namespace devDept
{
    /// <summary>Edition of the control in use. The stand-in is the plain edition (2); nothing changes it.</summary>
    public static class LicenseManager
    {
        public static int ProductEdition => 2;
    }

    /// <summary>Thrown when the edition does not cover a feature.</summary>
    public class NotAvailableException : Exception
    {
        public NotAvailableException() : base("This feature is not available in the current edition.") { }
        public NotAvailableException(string message) : base(message) { }
    }
}

namespace devDept.Diagnostic
{
    /// <summary>Log of the control: keeps the entries in memory and writes them to the trace.</summary>
    public class Logger
    {
        public static Logger Instance { get; } = new Logger();
        /// <summary>Scopes in progress (empty unless a caller pushes one).</summary>
        public ConcurrentStack<object> stack = new ConcurrentStack<object>();
        public readonly List<string> Entries = new List<string>();
        public void Error(string message, Exception exception, params object[] args)
        {
            string text = args != null && args.Length > 0 ? string.Format(message, args) : message;
            if (exception != null) text += " " + exception.Message;
            lock (Entries) Entries.Add(text);
            System.Diagnostics.Trace.WriteLine(text);
        }
    }
}
