namespace Obdatix.NCAD.Automation
{
    /// <summary>
    /// How NCAD opens a document (OpenDocument, FileOpen).
    /// </summary>
    public enum FileOpenMode
    {
        Standard = 0,
        NoWindow = 1,
    }

    /// <summary>
    /// What NCAD does with the changes of a document it closes.
    /// </summary>
    public enum FileCloseMode
    {
        NoSave = 0,
        Save = 1,
    }

    /// <summary>
    /// Which views SaveView writes.
    /// </summary>
    public enum FileViewMode
    {
        NoWindow = 0,
        FrontView = 1,
        AllViews = 2,
    }

    /// <summary>
    /// How NCAD opens a DXF file (OpenDocumentFromDxf, DxfFileOpen).
    /// </summary>
    public enum DxfOpenMode
    {
        Standard = 0,
    }

    /// <summary>
    /// Which filenames of a document a lookup by name compares.
    /// </summary>
    public enum FindOptions
    {
        Current = 1,
        Initial = 2,
        InitialAndCurrent = 3,
    }

    /// <summary>
    /// How ExitApplication ends NCAD: Standard asks it to exit, Kill ends its process.
    /// </summary>
    public enum ExitMode
    {
        Standard = 0,
        Kill = 1,
    }
}
