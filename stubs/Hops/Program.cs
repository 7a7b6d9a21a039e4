// Stand-in for hops.exe, the outside CAM program's main program. 005 only checks that it is in the folder
// [Path] HOPS names (tcCNC.HOPMitDLLErzeugen) and never starts it, so it does nothing; the components 005
// creates by ProgId are the classes of this assembly (HopMacro.cs, NCData.cs, PostStartManager.cs).
namespace Hops
{
    static class Program
    {
        static void Main()
        {
        }
    }
}
