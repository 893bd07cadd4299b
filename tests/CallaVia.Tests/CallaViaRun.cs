using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Text;

namespace CallaVia.Tests
{
    /// <summary>
    /// A temporary folder with a template and .dnt files written for one test, and CallaVia.exe
    /// started on them as a process under the display of the test run.
    /// </summary>
    public sealed class CallaViaRun : IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "callavia-" + Guid.NewGuid().ToString("N"));

        public CallaViaRun()
        {
            Directory.CreateDirectory(Folder);
        }

        public string File(string name)
        {
            return Path.Combine(Folder, name);
        }

        /// <summary>
        /// Writes a one-page template (A4 landscape) with the given items: name, type, option,
        /// value and "X1,Y1,X2,Y2" range in mm. The file names the page's .dnt file in each row.
        /// </summary>
        public string Template(string name, params string[][] items)
        {
            StringBuilder xml = new StringBuilder("<?xml version=\"1.0\" encoding=\"utf-8\"?><LORRALORData><LORRALORName>F</LORRALORName>"
                + "<LORRALORVersion>2.0.2.11015</LORRALORVersion><PutTimestampToCSV>false</PutTimestampToCSV><PutFilenameToCSV>true</PutFilenameToCSV>"
                + "<DNTFileCaption>File</DNTFileCaption><PageData><LORRALORPageData><PageWidth>297</PageWidth><PageHeight>210</PageHeight><ItemData>");
            foreach (string[] i in items)
            {
                xml.AppendFormat("<LORRALORItemData><ItemName>{0}</ItemName><ItemType>{1}</ItemType><ItemOption>{2}</ItemOption>"
                    + "<ItemValue>{3}</ItemValue><ItemRange>{4}</ItemRange></LORRALORItemData>", i[0], i[1], i[2], i[3], i[4]);
            }
            xml.Append("</ItemData></LORRALORPageData></PageData></LORRALORData>");
            System.IO.File.WriteAllText(File(name), xml.ToString(), Encoding.UTF8);
            return File(name);
        }

        /// <summary>
        /// Writes a .dnt file (2000 dpi, A4 landscape, no rotation) with one
        /// horizontal 3 mm stroke of five points starting at each (x, y) in mm.
        /// </summary>
        public string Dnt(string name, params float[][] strokeStarts)
        {
            using (BinaryWriter w = new BinaryWriter(System.IO.File.Create(File(name))))
            {
                foreach (uint v in new uint[] { 0, 0, 0, 0, 2000, 23386, 16535, 0, (uint)(strokeStarts.Length * 5 * 8), 44, 0 })
                {
                    w.Write(v);
                }
                foreach (float[] s in strokeStarts)
                {
                    for (int p = 0; p < 5; p++)
                    {
                        w.Write((ushort)(p == 0 ? 1 : p == 4 ? 2 : 0));
                        w.Write((ushort)1);
                        w.Write((ushort)((s[0] + p * 0.75f) * 2000 / 25.4f));
                        w.Write((ushort)(s[1] * 2000 / 25.4f));
                    }
                }
            }
            return File(name);
        }

        /// <summary>
        /// Runs CallaVia.exe with the arguments and returns its exit code.
        /// </summary>
        public int Run(params string[] args)
        {
            string testDir = Path.GetDirectoryName(new Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath);
            string configuration = Path.GetFileName(Path.GetDirectoryName(testDir));
            string exe = Path.GetFullPath(Path.Combine(testDir, "..", "..", "..", "..", "..", "LORRALOR", "src", "bin", configuration, "net48", "CallaVia.exe"));
            ProcessStartInfo start = new ProcessStartInfo("mono", "\"" + exe + "\" \"" + string.Join("\" \"", args) + "\"");
            start.UseShellExecute = false;
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process p = Process.Start(start))
            {
                if (!p.WaitForExit(120000))
                {
                    p.Kill();
                    throw new TimeoutException("CallaVia.exe did not end");
                }
                return p.ExitCode;
            }
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }
    }
}
