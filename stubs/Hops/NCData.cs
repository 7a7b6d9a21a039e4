// Stand-in for NC_Data, the outside CAM program's NC data made from a .hop macro (HopMacro.CreateNCData): its raw
// part and machining steps, saved as a UPS file (a plain text form of this stand-in's own), and
// NCDataPictureExport, which draws the part outline into a Windows Metafile.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

namespace NC_Data
{
    /// <summary>One macro call of a .hop: its name and its arguments (named, or "" for a positional one).</summary>
    public class NCStep
    {
        public NCStep(string name) { Name = name; Args = new List<KeyValuePair<string, string>>(); }
        public string Name { get; private set; }
        public List<KeyValuePair<string, string>> Args { get; private set; }

        internal double Number(string key)
        {
            return Parse(Args.FirstOrDefault(a => a.Key.Equals(key, StringComparison.OrdinalIgnoreCase)).Value);
        }

        internal static double Parse(string text)
        {
            double value;
            return double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out value) ? value : 0;
        }

        /// <summary>The contour steps: KB3dg starts a contour, KG01 goes on in a line, KG03 in an arc.</summary>
        internal bool IsContourStart { get { return Name.Equals("KB3dg", StringComparison.OrdinalIgnoreCase); } }
        internal bool IsContour { get { return IsContourStart || Name.Equals("KG01", StringComparison.OrdinalIgnoreCase) || Name.Equals("KG03", StringComparison.OrdinalIgnoreCase); } }

        /// <summary>X, Y, Z: the named ones, or else the first three numbers among the positional ones.</summary>
        internal double[] Point()
        {
            List<string> numbers = Args.Where(a => a.Key == "" && a.Value != "" && (char.IsDigit(a.Value[0]) || a.Value[0] == '-' || a.Value[0] == '.')).Select(a => a.Value).ToList();
            string[] keys = { "X", "Y", "Z" };
            var point = new double[3];
            for (int i = 0; i < 3; i++)
                point[i] = Args.Any(a => a.Key.Equals(keys[i], StringComparison.OrdinalIgnoreCase)) ? Number(keys[i]) : (i < numbers.Count ? Parse(numbers[i]) : 0);
            return point;
        }

        internal string ArgsText()
        {
            return string.Join(" ", Args.Select((a, i) => (a.Key == "" ? "#" + (i + 1) : a.Key) + "=" + a.Value));
        }
    }

    public class NCData
    {
        internal NCData(string sourceFile, string name, string post, double length, double width, double thickness, List<NCStep> steps)
        {
            SourceFile = sourceFile; Name = name; Post = post;
            Length = length; Width = width; Thickness = thickness; Steps = steps;
        }

        internal string SourceFile { get; private set; }
        internal string Name { get; private set; }
        internal string Post { get; private set; }
        internal double Length { get; private set; }
        internal double Width { get; private set; }
        internal double Thickness { get; private set; }
        internal List<NCStep> Steps { get; private set; }

        internal static string Local(string path) { return path.Replace('\\', Path.DirectorySeparatorChar); }
        internal static string N(double value) { return value.ToString(CultureInfo.InvariantCulture); }

        /// <summary>
        /// Writes the UPS file (its folder made as needed): lines "UPS 1", FILE, NAME, POST, "RAW L= B= D=", one
        /// "STEP name key=value ..." a step (#n for a positional argument), "END".
        /// </summary>
        public void SaveUPS(string path)
        {
            path = Local(path);
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            var text = new StringBuilder();
            text.AppendLine("UPS 1");
            text.AppendLine("FILE=" + SourceFile);
            text.AppendLine("NAME=" + Name);
            text.AppendLine("POST=" + Post);
            text.AppendLine("RAW L=" + N(Length) + " B=" + N(Width) + " D=" + N(Thickness));
            foreach (NCStep step in Steps) text.AppendLine(("STEP " + step.Name + " " + step.ArgsText()).TrimEnd());
            text.AppendLine("END");
            File.WriteAllText(path, text.ToString());
        }

        /// <summary>The part outline: each contour (KB3dg and the KG01/KG03 after it), or else the raw part's rectangle.</summary>
        internal List<List<double[]>> Outline()
        {
            var outlines = new List<List<double[]>>();
            foreach (NCStep step in Steps.Where(s => s.IsContour))
            {
                if (step.IsContourStart || outlines.Count == 0) outlines.Add(new List<double[]>());
                outlines.Last().Add(step.Point());
            }
            if (outlines.Count == 0)
                outlines.Add(new List<double[]> { new[] { 0, 0, 0.0 }, new[] { Length, 0, 0.0 }, new[] { Length, Width, 0.0 }, new[] { 0, Width, 0.0 }, new[] { 0, 0, 0.0 } });
            return outlines;
        }
    }

    [ProgId("NC_Data.NCDataPictureExport")]
    [ComVisible(true)]
    public class NCDataPictureExport
    {
        /// <summary>
        /// Writes the part outline as a placeable Windows Metafile: one polyline a contour, in units of 0.2 mm
        /// (127 to the inch), seen from above (Y up).
        /// </summary>
        public void SaveWMFFile(NCData data, string path)
        {
            List<short[]> lines = data.Outline().Select(o => o.SelectMany(p => new[] { (short)Math.Round(p[0] * 5), (short)Math.Round(-p[1] * 5) }).ToArray()).ToList();
            short[] all = lines.SelectMany(l => l).ToArray();
            short left = all.Where((v, i) => i % 2 == 0).Min(), right = all.Where((v, i) => i % 2 == 0).Max();
            short top = all.Where((v, i) => i % 2 == 1).Min(), bottom = all.Where((v, i) => i % 2 == 1).Max();
            var records = new List<short[]>
            {
                new short[] { 0x020B, top, left },                                                  // SETWINDOWORG y, x
                new short[] { 0x020C, (short)Math.Max(1, bottom - top), (short)Math.Max(1, right - left) }, // SETWINDOWEXT h, w
            };
            foreach (short[] line in lines) records.Add(new short[] { 0x0325, (short)(line.Length / 2) }.Concat(line).ToArray()); // POLYLINE
            records.Add(new short[] { 0 });                                                          // EOF
            using (var w = new BinaryWriter(File.Create(NCData.Local(path))))
            {
                short[] placeable = { unchecked((short)0xCDD7), unchecked((short)0x9AC6), 0, left, top, right, bottom, 127, 0, 0 };
                foreach (short v in placeable) w.Write(v);
                w.Write((short)placeable.Aggregate(0, (x, v) => x ^ (ushort)v));
                // META_HEADER: memory metafile, 9 words, version 3; sizes in 16-bit words (a record: 2 size words + its words).
                w.Write((short)1); w.Write((short)9); w.Write((short)0x0300);
                w.Write(9 + records.Sum(r => 2 + r.Length));
                w.Write((short)0);
                w.Write(records.Max(r => 2 + r.Length));
                w.Write((short)0);
                foreach (short[] record in records)
                {
                    w.Write(2 + record.Length);
                    foreach (short v in record) w.Write(v);
                }
            }
        }
    }
}
