/*
 * Turns a drawing database into PRC stream data for 3D PDF output, and maps Write3DPDF render
 * modes, standard fonts and colors to their publish-library counterparts. ExportToPdfStream
 * switches the active viewport to flat shading and loads the needed modules. It then builds export
 * parameters with a context from CreatePrcContext in B-rep mode and returns only the first stream
 * produced. Failures come back as null, with the error code and its text appended to the caller's
 * message buffer.
 */
using System.Text;
using System.Drawing;
using QUALENIX.Drawings.TD_DbCoreIntegrated;
using QUALENIX.Kernel.TD_RootIntegrated;
using QUALENIX.Kernel.TD_PdfExport;
using QUALENIX.Publish.PdfPublish;
using devDept.Eyeshot.Translators;

internal sealed class PdfExporter
{
    /// <summary>
    /// Exports the database as PRC streams and returns the first one, rewound.
    /// </summary>
    internal static OdStreamBuf ExportToPdfStream(OdDbDatabase database, StringBuilder messages)
    {
        // The active viewport is opened for write and its render mode is changed, so exporting
        // modifies the caller's database.
        OdDbViewportTableRecord viewport = (OdDbViewportTableRecord)database.activeViewportId().safeOpenObject(OdDb_OpenMode.kForWrite);
        viewport.setRenderMode(OdDb_RenderMode.kFlatShaded);

        // Both modules are loaded by name before the export module is created, and their load
        // results are not checked.
        TD_RootIntegrated_Globals.odrxDynamicLinker().loadApp(StringLookup.GetString(1501268926), false);
        TD_RootIntegrated_Globals.odrxDynamicLinker().loadApp(StringLookup.GetString(1501268936), false);

        TD_PDF_2D_EXPORT_PDFExportParams exportParams;
        PRCStreamsMap streams = new PRCStreamsMap();
        // The exporter comes from the module returned by a third loadApp call, whose native handle
        // is passed into the module wrapper.
        TD_PDF_2D_EXPORT_OdPdfExport exporter = new TD_PDF_2D_EXPORT_PdfExportModule(OdRxModule.getCPtr(TD_RootIntegrated_Globals.odrxDynamicLinker().loadApp(StringLookup.GetString(1501268950))).Handle, false).create();
        exportParams = new TD_PDF_2D_EXPORT_PDFExportParams();

        try
        {
            exportParams.setDatabase(database);
            exportParams.setPRCContext(CreatePrcContext());
            exportParams.setPRCMode(TD_PDF_2D_EXPORT_PRCExportParams_PRCSupport.kAsBrep);

            // A nonzero result means failure. The exporter translates the code to text, which is
            // written to messages, so messages must be non-null on this path.
            uint errorCode = exporter.exportToPRCStreams(exportParams, streams);
            if (errorCode != 0u)
            {
                string errorText = exporter.exportPdfErrorCode(errorCode);
                messages.AppendLine(StringLookup.GetString(1501268963) + errorCode.ToString() + StringLookup.GetString(1501268737) + errorText);
                return null;
            }
        }
        finally
        {
            // The parameters are disposed on every exit from the try block, including the early
            // null return on error, but only after the streams are filled.
            exportParams.Dispose();
        }

        // A successful call can still yield no streams, and that case is also reported as null but
        // without any message.
        if (streams.Count == 0)
        {
            return null;
        }

        OdStreamBuf stream = streams[0u];
        // Rewinding puts the read position at the start so the caller can read the whole stream.
        // Any further streams in the map are ignored.
        stream.rewind();
        return stream;
    }

    /// <summary>
    /// Looks up a class by name in the runtime class dictionary and creates an instance of it. When
    /// the class is not registered, the context stays null.
    /// </summary>
    private static OdRxObject CreatePrcContext()
    {
        OdRxObject context = null;
        OdRxClass prcClass = OdRxClass.cast(TD_RootIntegrated_Globals.odrxClassDictionary().getAt(StringLookup.GetString(1501268752)));
        if (prcClass != null)
        {
            context = prcClass.create();
        }
        return OdRxObject.cast(context);
    }

    /// <summary>
    /// Each named Write3DPDF mode maps one to one onto the matching publish mode. Default and any
    /// value not listed fall through to kDefault.
    /// </summary>
    internal static OdPdfPublish_Rendering_Mode ToPdfRenderingMode(Write3DPDF.renderMode mode)
    {
        switch (mode)
        {
            case Write3DPDF.renderMode.Solid:
                return OdPdfPublish_Rendering_Mode.kSolid;
            case Write3DPDF.renderMode.SolidWireframe:
                return OdPdfPublish_Rendering_Mode.kSolidWireframe;
            case Write3DPDF.renderMode.SolidOutline:
                return OdPdfPublish_Rendering_Mode.kSolidOutline;
            case Write3DPDF.renderMode.BoundingBox:
                return OdPdfPublish_Rendering_Mode.kBoundingBox;
            case Write3DPDF.renderMode.Transparent:
                return OdPdfPublish_Rendering_Mode.kTransparent;
            case Write3DPDF.renderMode.TransparentWireframe:
                return OdPdfPublish_Rendering_Mode.kTransparentWireframe;
            case Write3DPDF.renderMode.TransparentBoundingBox:
                return OdPdfPublish_Rendering_Mode.kTransparentBoundingBox;
            case Write3DPDF.renderMode.TransparentBoundingBoxOutline:
                return OdPdfPublish_Rendering_Mode.kTransparentBoundingBoxOutline;
            case Write3DPDF.renderMode.Illustration:
                return OdPdfPublish_Rendering_Mode.kIllustration;
            case Write3DPDF.renderMode.ShadedIllustration:
                return OdPdfPublish_Rendering_Mode.kShadedIllustration;
            case Write3DPDF.renderMode.Wireframe:
                return OdPdfPublish_Rendering_Mode.kWireframe;
            case Write3DPDF.renderMode.ShadedWireframe:
                return OdPdfPublish_Rendering_Mode.kShadedWireframe;
            case Write3DPDF.renderMode.HiddenWireframe:
                return OdPdfPublish_Rendering_Mode.kHiddenWireframe;
            case Write3DPDF.renderMode.Vertices:
                return OdPdfPublish_Rendering_Mode.kVertices;
            case Write3DPDF.renderMode.ShadedVertices:
                return OdPdfPublish_Rendering_Mode.kShadedVertices;
            case Write3DPDF.renderMode.Default:
            default:
                return OdPdfPublish_Rendering_Mode.kDefault;
        }
    }

    /// <summary>
    /// Fourteen fonts map by name, and any other value falls back to kTimesRoman, the same result
    /// as TimesRoman itself.
    /// </summary>
    internal static OdPdfPublish_Text_StandardFontsType ToPdfStandardFont(Write3DPDF.standardFontsType fontType)
    {
        switch (fontType)
        {
            case Write3DPDF.standardFontsType.TimesRoman:
                return OdPdfPublish_Text_StandardFontsType.kTimesRoman;
            case Write3DPDF.standardFontsType.Helvetica:
                return OdPdfPublish_Text_StandardFontsType.kHelvetica;
            case Write3DPDF.standardFontsType.Courier:
                return OdPdfPublish_Text_StandardFontsType.kCourier;
            case Write3DPDF.standardFontsType.Symbol:
                return OdPdfPublish_Text_StandardFontsType.kSymbol;
            case Write3DPDF.standardFontsType.TimesBold:
                return OdPdfPublish_Text_StandardFontsType.kTimesBold;
            case Write3DPDF.standardFontsType.HelveticaBold:
                return OdPdfPublish_Text_StandardFontsType.kHelveticaBold;
            case Write3DPDF.standardFontsType.CourierBold:
                return OdPdfPublish_Text_StandardFontsType.kCourierBold;
            case Write3DPDF.standardFontsType.ZapfDingbats:
                return OdPdfPublish_Text_StandardFontsType.kZapfDingbats;
            case Write3DPDF.standardFontsType.TimesItalic:
                return OdPdfPublish_Text_StandardFontsType.kTimesItalic;
            case Write3DPDF.standardFontsType.HelveticaOblique:
                return OdPdfPublish_Text_StandardFontsType.kHelveticaOblique;
            case Write3DPDF.standardFontsType.CourierOblique:
                return OdPdfPublish_Text_StandardFontsType.kCourierOblique;
            case Write3DPDF.standardFontsType.TimesBoldItalic:
                return OdPdfPublish_Text_StandardFontsType.kTimesBoldItalic;
            case Write3DPDF.standardFontsType.HelveticaBoldOblique:
                return OdPdfPublish_Text_StandardFontsType.kHelveticaBoldOblique;
            case Write3DPDF.standardFontsType.CourierBoldOblique:
                return OdPdfPublish_Text_StandardFontsType.kCourierBoldOblique;
            default:
                return OdPdfPublish_Text_StandardFontsType.kTimesRoman;
        }
    }

    /// <summary>
    /// Packs alpha into the top byte, then blue, green, and red in the lowest byte. For example,
    /// A=255, R=1, G=2, B=3 gives 0xFF030201.
    /// </summary>
    internal static uint ToArgbValue(Color color)
    {
        // A << 24 is an int and goes negative when alpha is 128 or more. Masking with a long
        // constant keeps the low 32 bits, so the cast to uint preserves the bit pattern.
        return (uint)((color.A << 24 | color.B << 16 | color.G << 8 | color.R) & 0xFFFFFFFFL);
    }
}
