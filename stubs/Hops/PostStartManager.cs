// Stand-in for PPBasic, the outside CAM program's post-processor: PostStartManager turns NC data into the machine
// program, written beside the .hop the data came from, with the same name and the extension .nc.
using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using NC_Data;

namespace PPBasic
{
    public class BasicPost
    {
        /// <summary>Which window the post-processor shows while it runs; the stand-in shows none.</summary>
        public int ShowPPFormKind { get; set; }
    }

    [ProgId("PPBasic.PostStartManager")]
    [ComVisible(true)]
    public class PostStartManager
    {
        public PostStartManager() { BasicPost = new BasicPost(); }

        /// <summary>The post-processor (machine) the program is written for.</summary>
        public string PPName { get; set; }
        public BasicPost BasicPost { get; private set; }

        /// <summary>
        /// Writes the program: a head naming the part, the post-processor, the UPS file and the raw part, then one
        /// numbered block a step (KB3dg G0, KG01 G1, KG03 G3 to the point; Bohrung3dg and HorzB3dg G81 with their
        /// arguments; any other step as a comment), and M30. mode: 005 passes 0.
        /// </summary>
        public void StartPost(NCData data, string upsFile, int mode)
        {
            var text = new StringBuilder();
            text.AppendLine("%");
            text.AppendLine("(" + data.Name + " - " + PPName + " - " + upsFile + ")");
            text.AppendLine("(RAW L" + NCData.N(data.Length) + " B" + NCData.N(data.Width) + " D" + NCData.N(data.Thickness) + ")");
            int n = 0;
            foreach (NCStep step in data.Steps)
            {
                string block;
                if (step.IsContour)
                {
                    double[] p = step.Point();
                    string g = step.IsContourStart ? "G0" : step.Name.ToUpperInvariant() == "KG03" ? "G3" : "G1";
                    block = g + " X" + NCData.N(p[0]) + " Y" + NCData.N(p[1]) + " Z" + NCData.N(p[2]);
                }
                else if (step.Name.Equals("Bohrung3dg", StringComparison.OrdinalIgnoreCase) || step.Name.Equals("HorzB3dg", StringComparison.OrdinalIgnoreCase))
                    block = "G81 " + string.Join(" ", step.Args.Select(a => a.Key + a.Value));
                else
                    block = ("(" + step.Name + " " + step.ArgsText()).TrimEnd() + ")";
                n += 10;
                text.AppendLine("N" + n + " " + block);
            }
            text.AppendLine("N" + (n + 10) + " M30");
            text.AppendLine("%");
            File.WriteAllText(Path.ChangeExtension(NCData.Local(data.SourceFile), ".nc"), text.ToString());
        }
    }
}
