// Stand-in for the LicProtector licence library (LicProtectorEXE510): no licence can be had here, so every check
// refuses. It reads no key, flag or setting that could make a check pass.
using System;
using System.Collections.Generic;

namespace LicProtector
{
    public enum LPStatusEXE510
    {
        LP_SUCCESS = 0,
        LP_NOT_PREPARED = 1,
        LP_FILE_NOT_FOUND = 2,
        LP_NO_LICENCE = 3
    }

    public enum LPCopyProtectEXE510
    {
        lpCPVolumeId = 1,
        lpCPNetBIOSName = 4,
        lpCPVolumeId_Path = 5,
        lpCPVolMacHost = 9,
        lpCPUSBStick = 11,
        lpCPWindowsID = 13
    }

    public class LicProtectorEXE510
    {
        private string licFile;
        private bool prepared;

        public int SecurityLevel { get; set; }
        public bool CheckSysdateChanged { get; set; }
        public bool UseMAPI { get; set; }
        public bool TamperDetection { get; set; }

        public string GetLPComputername
        {
            get { return Environment.MachineName; }
        }

        public int SetLanguage(string language) { return 0; }
        public int SetRegisterLanguages(string languages) { return 0; }
        public int SetRegisterLicTransfer(bool allow, string mode, string password) { return 0; }
        public int SetRegisterSettings(params object[] settings) { return 0; }
        public int SetLicViewerButton(int button, int mode) { return 0; }
        public int ResetGlobalRunNo(int runNo, int max) { return (int)Status(); }

        // Opens the licence file; the stand-in holds no licence, so the module check always fails.
        public int PrepareAndCheck(string licPath, string readKey, string module, string subModule, bool showDialog, bool silent, string moduleName)
        {
            PrepareAdvanced(licPath, readKey);
            return (int)(prepared ? LPStatusEXE510.LP_NO_LICENCE : LPStatusEXE510.LP_FILE_NOT_FOUND);
        }

        public int PrepareAdvanced(string licPath, string readKey)
        {
            licFile = licPath;
            prepared = !string.IsNullOrEmpty(licPath) && System.IO.File.Exists(licPath);
            return (int)Status();
        }

        public int Validate(string module, string subModule, bool showDialog) { return (int)NoLicence(); }
        public int CheckModuleSubscription(string product, string module, string serial, bool a, bool b, string c, string d, bool e) { return (int)NoLicence(); }
        public int TotalLicences(string module) { return 0; }
        public string GetSerial(string module) { return ""; }
        public DateTime GetNextVerificationOfModule(string module) { return DateTime.MinValue; }
        public string GetCustomer() { return ""; }
        public string GetInstCode(LPCopyProtectEXE510 kind) { return ""; }
        public string GetConfig(string name) { return ""; }
        public int SetConfig(string name, string value, bool save) { return (int)NoLicence(); }
        public long GetVal(string module, string name) { return 0; }
        public int SetVal(string module, string name, object value) { return (int)NoLicence(); }
        public int ApplyActivationKey(string key) { return (int)NoLicence(); }
        public bool GetKeyForceOnlineCheck(string key) { return false; }
        public int RemoveAllItems(string module) { return (int)NoLicence(); }
        public int RemoveDeactivated(string module) { return (int)NoLicence(); }

        // The licence viewer has nothing to show without a licence.
        public int ShowLicViewer() { return (int)NoLicence(); }

        public int Quit()
        {
            prepared = false;
            licFile = null;
            return 0;
        }

        public string GetErrorMessage(long code)
        {
            switch ((LPStatusEXE510)code)
            {
                case LPStatusEXE510.LP_SUCCESS: return "OK";
                case LPStatusEXE510.LP_NOT_PREPARED: return "The licence file has not been opened.";
                case LPStatusEXE510.LP_FILE_NOT_FOUND: return "The licence file was not found: " + licFile;
                case LPStatusEXE510.LP_NO_LICENCE: return "No valid licence for this module.";
                default: return "Error " + code;
            }
        }

        private LPStatusEXE510 Status()
        {
            if (prepared) return LPStatusEXE510.LP_SUCCESS;
            return string.IsNullOrEmpty(licFile) ? LPStatusEXE510.LP_NOT_PREPARED : LPStatusEXE510.LP_FILE_NOT_FOUND;
        }

        private LPStatusEXE510 NoLicence()
        {
            return prepared ? LPStatusEXE510.LP_NO_LICENCE : Status();
        }
    }
}
