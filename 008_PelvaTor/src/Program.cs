/*
 * Starts the application by emptying or creating four log files and then scanning the command line
 * twice. The first pass looks for the -d and -m flags, and the second for -o and -s with their
 * positional values. -o shows a PelvaTor form at a given folder and screen position. -s fills
 * SceneSettings for a bitmap render and constructs the form without calling Show on it. With
 * neither flag, the form uses the single-bool constructor. Each branch runs a message loop with no
 * main form, so Application.Run returns only when Application.Exit or ExitThread is called. Any
 * exception during setup shows a crash report window in its own message loop.
 */
using System;
using System.Diagnostics;
using System.Drawing.Imaging;
using System.IO;
using System.Text;
using System.Windows.Forms;
using MultiLang;
using NLog;
using SceneControlExtension;
using PelvaTor.Forms;

namespace PelvaTor
{
    internal static class Program
    {
        /// <summary>
        /// Windows Forms needs a single-threaded apartment for its UI, clipboard and common
        /// dialogs.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            var logger = LogManager.GetCurrentClassLogger();


            // Relative paths resolve against the current working directory, not the executable's
            // folder. Truncating clears the previous run's log, and closing the created stream
            // keeps the file from being held open.
            if (File.Exists("file.log"))
                File.WriteAllText("file.log", string.Empty);
            else
                File.Create("file.log").Close();

            if (File.Exists("debug.log"))
                File.WriteAllText("debug.log", string.Empty);
            else
                File.Create("debug.log").Close();

            if (File.Exists("error.log"))
                File.WriteAllText("error.log", string.Empty);
            else
                File.Create("error.log").Close();

            if (File.Exists("info.log"))
                File.WriteAllText("info.log", string.Empty);
            else
                File.Create("info.log").Close();

            logger.Info("Logs are created");

            // First pass: only the flags that change start-up output are read here, and every
            // other argument is ignored.
            var showDebuggerForm = false;
            var silentMode = false;
            AppAdminConsoleForm AdminConsoleForm = null;
            var Args_string = new StringBuilder();
            for (var i = 0; i < args.Length; i++)
            {
                // Each argument gets a leading space, so args {"-d", "-m"} give " -d -m".
                Args_string.Append(" " + args[i]);
                switch (args[i])
                {
                    //-d is debug attribute at TurnCAD.exe startup. 
                    case "-d":
                        showDebuggerForm = true;
                        break;//debug mode
                    //-m should open modal dialog
                    case "-m":
                        // This flag only causes the start-up message box below; it is separate
                        // from silentUIMode set by -s.
                        silentMode = true;
                        break;//modal
                }
            }

            if (silentMode)
                MessageBox.Show(ml.ml_string(589, "PelvaTor is starting") + Environment.NewLine + Environment.NewLine + "Args: " + Args_string);

            logger.Info("PelvaTor will be started with Args: " + Args_string);

            try
            {
                var observerMode = false;
                var folder = "";
                var left = 0;
                var top = 0;

                var silentUIMode = false;
                var defFileLocation = "";
                var sceneSettings = new SceneSettings();
                logger.Debug("SceneSetting.cs is created successfully");

                var convertRayTracingImageResultToGrayByDefault = false;

                // Second pass: values are read by position after the flag. A missing value throws
                // IndexOutOfRangeException and a non-numeric one throws FormatException, and both
                // land in the crash report catch.
                for (var i = 0; i < args.Length; i++)
                {
                    switch (args[i])
                    {
                        //observerMode
                        case "-o":
                            logger.Debug("ObserverMode args are found");
                            observerMode = true;
                            // Expects "-o <folder> <left> <top>", so "-o C:\data 100 50" gives
                            // left 100 and top 50.
                            folder = args[i + 1];
                            left = Convert.ToInt32(args[i + 2]);
                            top = Convert.ToInt32(args[i + 3]);
                            break;

                        case "-s":

                            logger.Debug("SilentUIMode args are found");
                            silentUIMode = true;
                            defFileLocation = args[i + 1];

                            sceneSettings.RayTracingImageFormat = ImageFormat.Bmp;
                            sceneSettings.RayTracingImage = args[i + 2] + "." + sceneSettings.RayTracingImageFormat;
                            sceneSettings.RayTracingImageWidth = Convert.ToInt32(args[i + 3]);
                            sceneSettings.RayTracingImageHeight = Convert.ToInt32(args[i + 4]);
                            sceneSettings.MultiSampling = Convert.ToInt32(args[i + 5]);
                            sceneSettings.TextOnImage = "";
                            // The flag goes through Int16, so "0" is false and any other integer
                            // such as "1" is true. Text like "true" throws FormatException.
                            convertRayTracingImageResultToGrayByDefault = Convert.ToBoolean(Convert.ToInt16(args[i + 6]));
                            break;
                    }
                }

                // If both -o and -s are given, observer mode wins and the -s settings are ignored.
                if (observerMode)
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);

                    //debugger start
                    if (showDebuggerForm)
                    {
                        AdminConsoleForm = new AppAdminConsoleForm();
                        AdminConsoleForm.Show();
                        AdminConsoleForm.Update();
                        logger.Debug("DebuggerForm started");
                    }
                    //startup form
                    var pelvator = new PelvaTor(folder, left, top); //load TurnCAD app
                    pelvator.Show();
                    logger.Debug("PelvaTor started");
                    //debug console
                    if (AdminConsoleForm != null)
                    {
                        // Closing the main form also closes the admin console, so the two windows
                        // share one lifetime.
                        pelvator.FormClosed += AdminConsoleForm.CloseConsoleForm;
                    }
                    //start app
                    Application.Run();
                    // Runs only after the message loop has ended.
                    logger.Debug("PelvaTor initialized and running in ObeserverMode");
                }
                //silent mode
                else if (silentUIMode)
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);

                    //debugger start
                    if (showDebuggerForm)
                    {
                        var consoleForm = new AppAdminConsoleForm();
                        consoleForm.Show();
                    }
                    logger.Debug("PelvaTor SilentMode will start to process");
                    // The form is not kept in a variable. All render inputs go to the constructor,
                    // which runs before the message loop starts.
                    new PelvaTor(defFileLocation, sceneSettings, convertRayTracingImageResultToGrayByDefault); //load TurnCAD app silent mode
                    Application.Run();
                    logger.Debug("PelvaTor initialized and running in SilentMode");
                }
                else
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);
                    //startup form
                    var pelvator = new PelvaTor(true);
                    pelvator.Show();
                    logger.Debug("PelvaTor started");


                    //debugger start
                    if (showDebuggerForm)
                    {
                        var adminConsoleForm = new AppAdminConsoleForm();
                        adminConsoleForm.Show();
                    }
                    Application.Run();
                    logger.Debug("PelvaTor initialized and running in ViewerMode");
                }
            }
            catch (Exception e)
            {
                // Only the stack trace is passed, not the exception message. The following
                // Application.Run keeps the report window responsive until the loop is exited.
                var sendCrashReport = new SendCrashReport("Error at application start", e.StackTrace, false);
                sendCrashReport.Show();
                Application.Run();
                logger.Debug(" PelvaTor init failed - SendCrashReport is shown");
            }
        }
    }
}
