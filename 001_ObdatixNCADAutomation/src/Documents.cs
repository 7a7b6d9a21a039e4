namespace Obdatix.NCAD.Automation
{
    #region Documents

    /// <summary>
    /// The NcadRemote documents collection.
    /// </summary>
    internal class Documents : ObjectDictionary<Document>
    {
    }

    #endregion Documents
}
