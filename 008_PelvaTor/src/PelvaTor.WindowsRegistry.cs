/*
 * Reads and writes per-user settings under HKCU\Software\3DGENERATOR and reads operating system
 * details from HKLM for the PelvaTor form. The install-path and language readers return an empty
 * string in viewer mode or on any exception, and log failures at debug level with localized
 * messages. The language writer does nothing in viewer mode. GetOSName builds its text from two
 * HKLM values fetched through HKLM_GetString, which turns a missing key or any exception into an
 * empty string.
 */
using System;
using System.Diagnostics;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Management;
using System.Threading;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using MultiLang;
using Newtonsoft.Json;
using SceneControlExtension;
using SharpGL.Serialization;
using PelvaTor.Forms;
using MessageBox = System.Windows.Forms.MessageBox;
using Keys = System.Windows.Forms.Keys;
using Timer = System.Windows.Forms.Timer;
using PelvaTor.Properties;
using NLog;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        /// <summary>
        /// Reads the LastStart value under HKCU\Software\3DGENERATOR and returns its folder plus
        /// "PelvaTor\", or an empty string in viewer mode or on any failure.
        /// </summary>
        private string GetAppInstallationPathByUsingWindowsRegistry()
        {
            if (UseViewerMode) return string.Empty;
            var appPath = "";
            try
            {
                //check Windows registry
                var key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
                // CreateSubKey opens the key, or creates it if it is absent. If LastStart is
                // missing, GetValue yields null and ToString throws, so the catch leaves appPath
                // empty.
                if (key != null)
                {
                    appPath = Path.GetDirectoryName(key.GetValue("LastStart").ToString());
                    // A LastStart of "X:\dir\app.exe" gives "X:\dir\PelvaTor\", always with a
                    // trailing separator.
                    appPath = appPath + Path.DirectorySeparatorChar + "PelvaTor" + Path.DirectorySeparatorChar;
                }
            }
            catch (Exception ex)
            {
                _logger.Debug(ex, ml.ml_string(490, "PelvaTor application path could not be defined by using Windows registry key"));
            }
            return appPath;
        }

        /// <summary>
        /// Returns the Language value from the same key. It returns an empty string in viewer mode,
        /// or when the value is missing, because the null ToString throws into the catch.
        /// </summary>
        private string GetAppLanguageByUsingWindowsRegistry()
        {
            if (UseViewerMode) return string.Empty;
            var language = "";
            try
            {
                //check Windows registry
                var key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
                if (key != null)
                {
                    language = key.GetValue("Language").ToString();
                    key.Close();
                }
            }
            catch (Exception ex)
            {
                _logger.Debug(ex, ml.ml_string(491, "PelvaTor application language could not be defined by using Windows registry key"));
            }
            return language;
        }

        /// <summary>
        /// Stores the language in the same per-user key, creating the key if needed. Failures are
        /// only logged, so callers get no signal that the write failed.
        /// </summary>
        private void SetAppInstallationLanguageInWindowsRegistry(string language)
        {
            if (UseViewerMode) return ;
            try
            {
                //update Windows registry
                var key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
                if (key != null)
                {
                    key.SetValue("Language", language);
                    key.Close();
                }
            }
            catch (Exception)
            {
                _logger.Debug(ml.ml_string(515, "PelvaTor application language cannot not be detected by using Windows registry key"));
            }
        }

        /// <summary>
        /// Opens the HKLM subkey read-only and returns the value cast to string. A missing subkey
        /// or any exception gives an empty string, including a non-string value whose cast throws.
        /// A missing value gives null.
        /// </summary>
        public string HKLM_GetString(string path, string key)
        {
            try
            {
                Microsoft.Win32.RegistryKey rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(path);
                if (rk == null) return "";
                return (string)rk.GetValue(key);
            }
            catch { return ""; }
        }

        /// <summary>
        /// gets the operating systems name 
        /// </summary>
        /// <returns></returns>
        public string GetOSName()
        {
            try
            {
                //extract OS infos from Windows Regisrty
                string pathName = HKLM_GetString("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion", "ProductName");
                // A null here means the ProductName value itself is missing, as opposed to the key
                // or a failed read.
                if (pathName == null) return "";
                string pathCSDVersion = HKLM_GetString("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion", "CSDVersion");
                if (pathName != "")
                {
                    // Example: ProductName "Windows 7 Professional" with CSDVersion "Service Pack
                    // 1" gives "Microsoft Windows 7 Professional Service Pack 1". A name that
                    // already starts with "Microsoft" gets no second prefix.
                    return (pathName.StartsWith("Microsoft") ? "" : "Microsoft ") + pathName +
                        (pathCSDVersion != "" ? " " + pathCSDVersion : "");
                }

                return "";
            }
            catch (Exception ex)
            {
                _logger.Debug(ex, ml.ml_string(516, "OS name cannot not be updated by using Windows registry key"));
            }
            return "";
        }
    }
}
