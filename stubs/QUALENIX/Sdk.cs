// Stand-in for the QUALENIX PDF/PRC SDK .NET wrappers (not served by any registry): the members the
// PDF exporter calls. It holds a drawing database with its active viewport, a module linker and a
// class dictionary; it has no PRC writer, so exportToPRCStreams reports an error code and writes
// no stream.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using QUALENIX.Kernel.TD_RootIntegrated;

namespace QUALENIX.Kernel.TD_RootIntegrated
{
    public class OdRxObject : IDisposable
    {
        public static OdRxObject cast(OdRxObject obj) => obj;
        public virtual void Dispose() { }
    }

    /// <summary>A class registered by name; create makes a new object.</summary>
    public class OdRxClass : OdRxObject
    {
        public string Name;
        public OdRxClass(string name) { Name = name; }
        public static OdRxClass cast(OdRxObject obj) => obj as OdRxClass;
        public OdRxObject create() => new OdRxObject();
    }

    public class OdRxModule : OdRxObject
    {
        public readonly string Name;
        readonly GCHandle handle;
        public OdRxModule(string name) { Name = name; handle = GCHandle.Alloc(this); }
        public static HandleRef getCPtr(OdRxModule module) =>
            new HandleRef(module, module == null ? IntPtr.Zero : GCHandle.ToIntPtr(module.handle));
    }

    /// <summary>Keeps the modules loaded by name.</summary>
    public class OdRxDynamicLinker
    {
        readonly Dictionary<string, OdRxModule> modules = new Dictionary<string, OdRxModule>();
        public OdRxModule loadApp(string name) => loadApp(name, true);
        public OdRxModule loadApp(string name, bool silent)
        {
            if (!modules.TryGetValue(name, out var m)) modules[name] = m = new OdRxModule(name);
            return m;
        }
    }

    /// <summary>Classes registered by name; getAt gives null for an unknown name.</summary>
    public class OdRxDictionary
    {
        readonly Dictionary<string, OdRxObject> items = new Dictionary<string, OdRxObject>();
        public OdRxObject getAt(string name) => items.TryGetValue(name, out var o) ? o : null;
        public void putAt(string name, OdRxObject obj) { items[name] = obj; }
    }

    public static class TD_RootIntegrated_Globals
    {
        static readonly OdRxDynamicLinker linker = new OdRxDynamicLinker();
        static readonly OdRxDictionary classes = new OdRxDictionary();
        public static OdRxDynamicLinker odrxDynamicLinker() => linker;
        public static OdRxDictionary odrxClassDictionary() => classes;
    }

    /// <summary>A stream of bytes held in memory.</summary>
    public class OdStreamBuf : OdRxObject
    {
        public readonly MemoryStream Stream = new MemoryStream();
        public void rewind() { Stream.Position = 0; }
    }
}

namespace QUALENIX.Drawings.TD_DbCoreIntegrated
{
    public enum OdDb_OpenMode { kNotOpen = -1, kForRead = 0, kForWrite = 1, kForNotify = 2 }
    public enum OdDb_RenderMode { k2DOptimized, kWireframe, kHiddenLine, kFlatShaded, kGouraudShaded, kFlatShadedWithWireframe, kGouraudShadedWithWireframe }

    public class OdDbObject : OdRxObject { }

    public class OdDbViewportTableRecord : OdDbObject
    {
        public OdDb_RenderMode RenderMode { get; private set; } = OdDb_RenderMode.k2DOptimized;
        public void setRenderMode(OdDb_RenderMode mode) { RenderMode = mode; }
    }

    public class OdDbObjectId
    {
        readonly OdDbObject target;
        public OdDbObjectId(OdDbObject target) { this.target = target; }
        public OdDbObject safeOpenObject(OdDb_OpenMode mode)
        {
            if (target == null) throw new InvalidOperationException("Null object id.");
            return target;
        }
    }

    /// <summary>A drawing database with one active viewport.</summary>
    public class OdDbDatabase : OdRxObject
    {
        readonly OdDbViewportTableRecord activeViewport = new OdDbViewportTableRecord();
        public OdDbObjectId activeViewportId() => new OdDbObjectId(activeViewport);
    }
}

namespace QUALENIX.Kernel.TD_PdfExport
{
    using QUALENIX.Drawings.TD_DbCoreIntegrated;

    public enum TD_PDF_2D_EXPORT_PRCExportParams_PRCSupport { kDisabled, kAsMesh, kAsBrep }

    public class PRCExportParams : OdRxObject
    {
        public OdDbDatabase Database { get; protected set; }
        public OdRxObject PRCContext { get; protected set; }
        public TD_PDF_2D_EXPORT_PRCExportParams_PRCSupport PRCMode { get; protected set; }
    }

    public class TD_PDF_2D_EXPORT_PDFExportParams : PRCExportParams
    {
        public void setDatabase(OdDbDatabase database) { Database = database; }
        public void setPRCContext(OdRxObject context) { PRCContext = context; }
        public void setPRCMode(TD_PDF_2D_EXPORT_PRCExportParams_PRCSupport mode) { PRCMode = mode; }
    }

    /// <summary>PRC streams by index.</summary>
    public class PRCStreamsMap : OdRxObject
    {
        readonly Dictionary<uint, OdStreamBuf> streams = new Dictionary<uint, OdStreamBuf>();
        public int Count => streams.Count;
        public OdStreamBuf this[uint index] { get => streams[index]; set => streams[index] = value; }
    }

    public class TD_PDF_2D_EXPORT_OdPdfExport : OdRxObject
    {
        /// <summary>Error code of the stand-in: it has no PRC writer.</summary>
        public const uint NotAvailable = 1;
        public uint exportToPRCStreams(PRCExportParams parameters, PRCStreamsMap streams)
        {
            if (parameters?.Database == null) return 2;
            return NotAvailable;
        }
        public string exportPdfErrorCode(uint errorCode)
        {
            switch (errorCode)
            {
                case 0: return "No error.";
                case NotAvailable: return "PRC export is not available in this stand-in.";
                case 2: return "No database to export.";
                default: return "Unknown error.";
            }
        }
    }

    public class TD_PDF_2D_EXPORT_PdfExportModule : OdRxObject
    {
        readonly IntPtr handle;
        public TD_PDF_2D_EXPORT_PdfExportModule(IntPtr cPtr, bool cMemoryOwn) { handle = cPtr; }
        public TD_PDF_2D_EXPORT_OdPdfExport create() => new TD_PDF_2D_EXPORT_OdPdfExport();
    }
}

namespace QUALENIX.Publish.PdfPublish
{
    public enum OdPdfPublish_Rendering_Mode
    {
        kDefault, kSolid, kSolidWireframe, kSolidOutline, kBoundingBox, kTransparent, kTransparentWireframe, kTransparentBoundingBox,
        kTransparentBoundingBoxOutline, kIllustration, kShadedIllustration, kWireframe, kShadedWireframe, kHiddenWireframe, kVertices, kShadedVertices
    }

    public enum OdPdfPublish_Text_StandardFontsType
    {
        kTimesRoman, kHelvetica, kCourier, kSymbol, kTimesBold, kHelveticaBold, kCourierBold, kZapfDingbats, kTimesItalic,
        kHelveticaOblique, kCourierOblique, kTimesBoldItalic, kHelveticaBoldOblique, kCourierBoldOblique
    }
}
