/*
 * Declares the COM-visible contract for a single open document. It covers closing, saving and
 * exporting views; producing CNC, DXF and FML output; reading and writing named parameters; and
 * reporting the document's identity and dimensions. Every member has a fixed DispId so that
 * late-bound clients reach it by number, and the Guid fixes the interface identity.
 */
using System;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation
{
    [Guid("24A32B5E-661C-4aff-8902-AE7FAF87277B")]
    public interface IDocument
    {
        [DispId(1)]
        bool Close([In] FileCloseMode mode);

        [DispId(2)]
        bool Save();

        [DispId(3)]
        bool SaveAs([In] string filename);

        [DispId(4)]
        bool SaveView([In] string viewFilename, [In] FileViewMode mode);

        [DispId(5)]
        bool GenerateCnc([In] string SrcFilename, [In] int MachineNumber);

        [DispId(6)]
        bool PrepareCnc([In] string Outfile);

        [DispId(7)]
        bool GenerateDXF([In] string DxfFilename);

        /// <summary>
        /// SetParam is overloaded for string, int, double and bool values. Each overload has its
        /// own DispId (8, 30, 31, 32) because dispatch resolves a member by ID, not by .NET
        /// overload resolution.
        /// </summary>
        [DispId(8)]
        bool SetParam([In] string Paramname, [In] string Value);

        [DispId(9)]
        string GetParam([In] string Paramname);

        [DispId(10)]
        IntPtr hWnd { get; }

        [DispId(11)]
        string Filename { get; }

        [DispId(12)]
        string InitialFilename { get; }

        [DispId(13)]
        bool Activate();

        [DispId(14)]
        void StartCamSimulation();

        [DispId(15)]
        bool SaveContourFmc(String InContour, String OutFilename, String OutContour, [In] bool bSimulateIfFailed = true);

        [DispId(16)]
        void ExecuteSimulation();

        [DispId(17)]
        bool IsLoaded { get; }

        [DispId(18)]
        string InitialFilepath { get; }

        [DispId(19)]
        string Filepath { get; }

        /// <summary>
        /// SaveView2 adds optional Width and Height arguments that default to 0, and SaveView3 also
        /// adds NoBitmaps, which defaults to false. Callers can therefore omit the added arguments.
        /// </summary>
        [DispId(20)]
        bool SaveView2([In] string viewFilename, [In] FileViewMode mode, [In] int Width = 0, [In] int Height = 0);

        [DispId(21)]
        bool RecalcClamps();

        [DispId(22)]
        bool SaveNestContour(String OutFilename, Boolean SimulateIfFailed = true);

        [DispId(23)]
        string[] CamContourNames { get; }

        [DispId(24)]
        bool GenerateFml([In] string FmlFilename, [In] int MachineNumber);

        [DispId(25)]
        double Length { get; }

        [DispId(26)]
        double Width { get; }

        [DispId(27)]
        double Thickness { get; }

        [DispId(28)]
        double GetNumParam(String paramName);

        [DispId(29)]
        String GetStrParam(String paramName);

        [DispId(30)]
        bool SetParam(String paramname, int value);

        [DispId(31)]
        bool SetParam(String paramname, double value);

        [DispId(32)]
        bool SetParam(String paramname, bool value);

        /// <summary>
        /// Takes the same inputs as GenerateCnc but returns a string array instead of a bool.
        /// </summary>
        [DispId(33)]
        string[] GenerateCnc2([In] string SrcFilename, [In] int MachineNumber);

        [DispId(34)]
        bool SaveView3([In] string viewFilename, [In] FileViewMode mode, [In] int Width = 0, [In] int Height = 0,
            [In] bool NoBitmaps = false);

        [DispId(35)]
        bool StartCamSimulation2();

        [DispId(36)]
        int DocId { get; }
    }
}
