namespace Obdatix.NCAD.Automation
{
    /// <summary>
    ///      The NcadMachine instance collection.
    /// </summary>
    internal class Machines : ObjectDictionary<Machine>
    {
    }
}
