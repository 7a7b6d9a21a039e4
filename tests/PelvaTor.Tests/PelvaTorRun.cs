using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;

namespace PelvaTor.Tests
{
    /// <summary>
    /// Ways to run PelvaTor in the tests: PelvaTor.exe as its own process (the start modes), or its
    /// windows inside PelvaTor.Tests.exe (the jobs behind the ribbon). Both need a display (xvfb-run).
    /// </summary>
    internal static class PelvaTorRun
    {
        public static string OutputFolder => AppDomain.CurrentDomain.BaseDirectory;

        private static readonly string ShippedConfig = File.ReadAllText(Path.Combine(OutputFolder, "config.json"));

        /// <summary>PelvaTor may write its settings back (config.json); each test starts from the shipped file.</summary>
        public static void RestoreConfig() => File.WriteAllText(Path.Combine(OutputFolder, "config.json"), ShippedConfig);

        /// <summary>A fresh folder holding the sample 3DGENERATOR scene (Data/OGL.xml) and its texture.</summary>
        public static string NewSceneFolder()
        {
            var folder = NewTempFolder("pelvator-test-");
            foreach (var f in Directory.GetFiles(Path.Combine(OutputFolder, "Data")))
                File.Copy(f, Path.Combine(folder, Path.GetFileName(f)));
            return folder;
        }

        private static readonly System.Collections.Generic.List<string> TempFolders = new System.Collections.Generic.List<string>();

        /// <summary>A new folder under the temp path, removed when this process ends.</summary>
        private static string NewTempFolder(string prefix)
        {
            var folder = Path.Combine(Path.GetTempPath(), prefix + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            lock (TempFolders)
            {
                if (TempFolders.Count == 0)
                    AppDomain.CurrentDomain.ProcessExit += (s, e) =>
                    {
                        foreach (var f in TempFolders)
                            DeleteFolder(f);
                    };
                TempFolders.Add(folder);
            }
            return folder;
        }

        /// <summary>Removes a folder a test made, as far as nothing holds it any more.</summary>
        public static void DeleteFolder(string folder)
        {
            try { Directory.Delete(folder, true); }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
        }

        /// <summary>HKCU\Software\3DGENERATOR, where PelvaTor and 3DGENERATOR exchange values.</summary>
        public static void SetRegistry(string name, string value)
        {
            var key = Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
            if (value == null)
                key.DeleteValue(name, false);
            else
                key.SetValue(name, value);
            key.Close();
        }

        public static string GetRegistry(string name)
        {
            var key = Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
            var value = key.GetValue(name)?.ToString();
            key.Close();
            return value;
        }

        /// <summary>Starts PelvaTor.exe under mono with the given arguments in the given working folder.</summary>
        public static Process Start(string workingFolder, params string[] args)
        {
            var psi = new ProcessStartInfo("mono")
            {
                Arguments = "\"" + Path.Combine(OutputFolder, "PelvaTor.exe") + "\" " + string.Join(" ", args.Select(a => "\"" + a + "\"")),
                WorkingDirectory = workingFolder,
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            var p = Process.Start(psi);
            p.OutputDataReceived += (s, e) => { };
            p.ErrorDataReceived += (s, e) => { };
            p.BeginOutputReadLine();
            p.BeginErrorReadLine();
            return p;
        }

        /// <summary>Waits until the condition holds; false on time-out.</summary>
        public static bool WaitFor(Func<bool> condition, int seconds, Action pump = null)
        {
            var end = DateTime.Now.AddSeconds(seconds);
            while (DateTime.Now < end)
            {
                pump?.Invoke();
                if (condition())
                    return true;
                Thread.Sleep(50);
            }
            return condition();
        }

        /// <summary>Reads a log file that the program may still hold open.</summary>
        public static string ReadShared(string file)
        {
            if (!File.Exists(file))
                return string.Empty;
            using (var fs = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite | FileShare.Delete))
            using (var reader = new StreamReader(fs))
                return reader.ReadToEnd();
        }

        /// <summary>True inside PelvaTor.Tests.exe, where a test runs beside PelvaTor's files.</summary>
        public static bool IsOwnProcess;

        /// <summary>
        /// PelvaTor reads its settings (config.json) beside the program that runs it, so a test
        /// that opens PelvaTor's windows runs again as PelvaTor.Tests.exe in the output folder.
        /// In the test host this starts that process, waits for it and returns true; there it
        /// returns false and the test goes on.
        /// </summary>
        public static bool RunInOwnProcess(object test, [CallerMemberName] string method = null)
        {
            if (IsOwnProcess)
                return false;
            var folder = NewTempFolder("pelvator-run-");
            var psi = new ProcessStartInfo("mono")
            {
                Arguments = "--debug \"" + Path.Combine(OutputFolder, "PelvaTor.Tests.exe") + "\" " + test.GetType().FullName + " " + method,
                WorkingDirectory = folder,
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            // Its own HOME: nothing from another test or an earlier run (Mono's ~/.mono files) reaches it.
            psi.EnvironmentVariables["HOME"] = folder;
            var output = new System.Text.StringBuilder();
            try
            {
                using (var p = Process.Start(psi))
                {
                    p.OutputDataReceived += (s, e) => { lock (output) output.AppendLine(e.Data); };
                    p.ErrorDataReceived += (s, e) => { lock (output) output.AppendLine(e.Data); };
                    p.BeginOutputReadLine();
                    p.BeginErrorReadLine();
                    if (!p.WaitForExit(300000))
                    {
                        p.Kill();
                        throw new TimeoutException(method + " did not end: " + output);
                    }
                    p.WaitForExit();
                    if (p.ExitCode != 0)
                        throw new Exception(method + " failed:\n" + output);
                }
            }
            finally
            {
                RestoreConfig();
                DeleteFolder(folder);
            }
            return true;
        }

        [System.Runtime.InteropServices.DllImport("libc", EntryPoint = "_exit")]
        private static extern void ExitNow(int status);

        /// <summary>
        /// Entry of PelvaTor.Tests.exe: runs one test method (type, method) on this thread. Once the
        /// verdict is written the process ends at once: Mono's own shutdown can hang now and then.
        /// </summary>
        [STAThread]
        public static int Main(string[] args)
        {
            IsOwnProcess = true;
            var status = 0;
            try
            {
                var type = typeof(PelvaTorRun).Assembly.GetType(args[0]);
                type.GetMethod(args[1]).Invoke(Activator.CreateInstance(type), null);
                Console.WriteLine("passed");
            }
            catch (TargetInvocationException e)
            {
                Console.WriteLine(e.InnerException);
                status = 1;
            }
            Console.Out.Flush();
            ExitNow(status);
            return status;
        }

        public static void Pump() => Application.DoEvents();

        /// <summary>Answers the next file dialogs PelvaTor opens with these paths, one each, as a user types them (null: Cancel).</summary>
        public static void AnswerFileDialogs(params string[] paths)
        {
            var next = new System.Collections.Generic.Queue<string>(paths);
            var timer = new System.Windows.Forms.Timer { Interval = 200 };
            timer.Tick += (s, e) =>
            {
                var dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.GetType().Name == "DialogForm");
                if (dialog == null || next.Count == 0) return;
                var path = next.Dequeue();
                if (path != null) dialog.Controls.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                // Pressed after Tick returns, so a box the dialog opens can be answered meanwhile.
                var button = dialog.Controls.OfType<Button>().First(b => path == null ? b.Text == "Cancel" : b.Text == "Open" || b.Text == "Save");
                dialog.BeginInvoke(new Action(button.PerformClick));
                if (next.Count == 0) timer.Stop();
            };
            timer.Start();
        }

        /// <summary>From now on answers each message box PelvaTor shows; returns their captions.</summary>
        public static System.Collections.Generic.List<string> AnswerMessageBoxes(DialogResult answer)
        {
            var captions = new System.Collections.Generic.List<string>();
            var timer = new System.Windows.Forms.Timer { Interval = 200 };
            timer.Tick += (s, e) =>
            {
                var box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.GetType().Name.Contains("MessageBox"));
                if (box == null) return;
                captions.Add(box.Text);
                box.DialogResult = answer;
            };
            timer.Start();
            return captions;
        }

        /// <summary>Opens PelvaTor in observer mode on the file and waits until it is loaded.</summary>
        public static global::PelvaTor.PelvaTor OpenObserver(string file)
        {
            var form = new global::PelvaTor.PelvaTor(file, 600, 400);
            form.Show();
            if (!WaitFor(() => !Get<bool>(form, "_fileHasChanged") && !Get<bool>(form, "_observerFirstRun"), 60, Pump))
                throw new TimeoutException("observed file was not loaded");
            return form;
        }

        public static T Get<T>(object o, string field) =>
            (T)o.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(o);

        /// <summary>Runs one of PelvaTor's handlers, as its button or switch does.</summary>
        public static object Call(object o, string method, params object[] args) =>
            o.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(o, args);
    }
}
