// Stand-in for Hops_DLLInterface, the outside CAM program's interface to its .hop macros: HopMacro reads a .hop
// file as 005 writes it (hops.vb, or a .tccnc layout with Ext=hop) and makes its NC data; HopsSettings names the
// post-processor folder.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using NC_Data;

namespace Hops_DLLInterface
{
    [ProgId("Hops_DLLInterface.HopMacro")]
    [ComVisible(true)]
    public class HopMacro
    {
        private string file;
        private readonly Dictionary<string, string> header = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, string> vars = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private readonly List<NCStep> steps = new List<NCStep>();

        /// <summary>The post-processor the macro names: its ";MASCHINE=" header line.</summary>
        public string NCData_Post
        {
            get { string post; return header.TryGetValue("MASCHINE", out post) ? post : ""; }
        }

        /// <summary>
        /// Reads a .hop: header lines ";KEY=VALUE", variables "name := value;comment", and one macro call a line,
        /// "CALL Name ( VAL A:=1,B:=_lx)" or "Name ('',1,2,3,'')"; a value that names a variable gets its value.
        /// Returns the number of calls read.
        /// </summary>
        public int Load(string fileName)
        {
            file = fileName;
            header.Clear(); vars.Clear(); steps.Clear();
            foreach (string raw in File.ReadAllLines(fileName.Replace('\\', Path.DirectorySeparatorChar), Encoding.Default))
            {
                string line = raw.Trim();
                if (line.StartsWith(";"))
                {
                    int eq = line.IndexOf('=');
                    if (eq > 1) header[line.Substring(1, eq - 1).Trim()] = line.Substring(eq + 1).Trim();
                    continue;
                }
                int comment = line.IndexOf(';');
                if (comment >= 0) line = line.Substring(0, comment).Trim();
                int open = line.IndexOf('(');
                int assign = line.IndexOf(":=", StringComparison.Ordinal);
                if (open > 0)
                    steps.Add(ReadCall(line, open));
                else if (assign > 0)
                    vars[line.Substring(0, assign).Trim()] = Value(line.Substring(assign + 2));
            }
            return steps.Count;
        }

        private NCStep ReadCall(string line, int open)
        {
            string name = line.Substring(0, open).Trim();
            if (name.StartsWith("CALL ", StringComparison.OrdinalIgnoreCase)) name = name.Substring(5).Trim();
            int close = line.LastIndexOf(')');
            string inner = line.Substring(open + 1, (close > open ? close : line.Length) - open - 1).Trim();
            if (inner.StartsWith("VAL ", StringComparison.OrdinalIgnoreCase)) inner = inner.Substring(4);
            var step = new NCStep(name);
            foreach (string part in inner.Split(','))
            {
                int assign = part.IndexOf(":=", StringComparison.Ordinal);
                if (assign > 0)
                    step.Args.Add(new KeyValuePair<string, string>(part.Substring(0, assign).Trim(), Value(part.Substring(assign + 2))));
                else
                    step.Args.Add(new KeyValuePair<string, string>("", Value(part)));
            }
            return step;
        }

        private string Value(string text)
        {
            text = text.Trim();
            double number;
            if (double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out number))
                return number.ToString(CultureInfo.InvariantCulture);
            string value;
            if (vars.TryGetValue(text, out value)) return value;
            return text.Trim('\'');
        }

        /// <summary>
        /// The NC data of the loaded macro: its raw part (the CALL Rohteil... step's L, B, D) and its other steps.
        /// error is "" then; without a raw part there is no NC data and error says so.
        /// </summary>
        public NCData CreateNCData(ref string error)
        {
            NCStep rawPart = steps.Find(s => s.Name.StartsWith("Rohteil", StringComparison.OrdinalIgnoreCase));
            if (rawPart == null)
            {
                error = "No raw part (CALL Rohteil...) in " + file;
                return null;
            }
            string name;
            if (!header.TryGetValue("NCNAME", out name)) name = Path.GetFileNameWithoutExtension(file.Replace('\\', Path.DirectorySeparatorChar));
            error = "";
            return new NCData(file, name, NCData_Post, rawPart.Number("L"), rawPart.Number("B"), rawPart.Number("D"),
                steps.FindAll(s => s != rawPart));
        }
    }

    [ProgId("Hops_DLLInterface.HopsSettings")]
    [ComVisible(true)]
    public class HopsSettings
    {
        /// <summary>
        /// The post-processor folder, ending in a separator (005 appends "UPS\FN.ups"): Postprozessor beside this
        /// assembly.
        /// </summary>
        public string HopsPostprozessorPath
        {
            get { return Path.Combine(Path.GetDirectoryName(typeof(HopsSettings).Assembly.Location), "Postprozessor") + Path.DirectorySeparatorChar; }
        }
    }
}
