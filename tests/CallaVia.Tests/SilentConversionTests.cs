/*
 * Runs the converter in silent mode through CallaViaRun, which writes a template and pen files
 * into a temporary folder and reports the exit code. Each test builds a template from item arrays
 * and pen files from stroke points in millimetres. It then runs "-silent" with the template, the
 * pen files, an output path and any options, and reads back the CSV or XML written there. The
 * extension of the output path picks the format, and a failed run is checked only by its exit
 * code.
 */
using System.IO;
using System.Text;
using System.Xml;
using Xunit;

namespace CallaVia.Tests
{
    public class SilentConversionTests
    {
        // Recognised text, a check mark and a free-hand image, each over its own part of the page.
        static readonly string[] Number = { "Number", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "10,10,60,40" };
        /// <summary>
        /// Each item array holds a name, an item kind, an option string, a further value and a
        /// range given as left,top,right,bottom in millimetres. The three ranges do not overlap.
        /// </summary>
        static readonly string[] Mark = { "Mark", "Selection", "選択タイプ=チェック", "1", "100,10,120,30" };
        static readonly string[] Sign = { "Sign", "FreeHand", "画像形式=PNG;背景=False", "", "200,10,250,40" };

        [Fact]
        public void TwoPenFilesGiveOneCsvRowEach()
        {
            using (CallaViaRun run = new CallaViaRun())
            {
                string form = run.Template("form.Lorralor", Number, Mark, Sign);
                // Page 1 puts (15,15) and (20,20) in Number, (105,15) in Mark and (205,20) in
                // Sign. Page 2 puts all three of its points in Number.
                string page1 = run.Dnt("page1.DNT", new[] { 15f, 15f }, new[] { 20f, 20f }, new[] { 105f, 15f }, new[] { 205f, 20f });
                string page2 = run.Dnt("page2.DNT", new[] { 15f, 15f }, new[] { 20f, 20f }, new[] { 30f, 25f });

                // Exit code 0 is success, and every pen file after the template becomes one page.
                Assert.Equal(0, run.Run("-silent", form, page1, page2, run.File("out.csv")));

                string[] lines = File.ReadAllLines(run.File("out.csv"), Encoding.GetEncoding("shift_jis"));
                Assert.Equal(3, lines.Length);
                // The header begins with the pen-file column "File", then the item names in
                // template order.
                Assert.Equal("File,Number,Mark,Sign", lines[0]);
                string image = run.File("001.png");
                // The expected Number values 2 and 3 equal the strokes each page puts in Number.
                // The Sign stroke is saved as 001.png beside the output, and the CSV holds that
                // path.
                Assert.Equal(page1 + ",2,1," + image, lines[1]);
                // Page 2 has no stroke in Mark or Sign, so both trailing fields are empty.
                Assert.Equal(page2 + ",3,,", lines[2]);
                Assert.True(new FileInfo(image).Length > 0);
            }
        }

        [Fact]
        public void XmlOutputHoldsOneRecordPerPenFile()
        {
            using (CallaViaRun run = new CallaViaRun())
            {
                string form = run.Template("form.Lorralor", Number, Mark);
                // Page 1 here puts one stroke in Number and one in Mark, so both read 1.
                string page1 = run.Dnt("page1.DNT", new[] { 15f, 15f }, new[] { 105f, 15f });
                string page2 = run.Dnt("page2.DNT", new[] { 15f, 15f }, new[] { 20f, 20f }, new[] { 30f, 25f });

                Assert.Equal(0, run.Run("-silent", form, page1, page2, run.File("out.xml")));

                XmlDocument xml = new XmlDocument();
                xml.Load(run.File("out.xml"));
                // The root holds one ArrayOfItem per pen file, in argument order.
                XmlNodeList records = xml.SelectNodes("/ArrayOfArrayOfItem/ArrayOfItem");
                Assert.Equal(2, records.Count);
                Assert.Equal(page1 + "|Number=1|Mark=1", Record(records[0]));
                Assert.Equal(page2 + "|Number=3|Mark=", Record(records[1]));
            }
        }

        /// <summary>
        /// Flattens a record to "file|name=value|...": the File item's value first, then every
        /// other item in document order. A record without a File item throws.
        /// </summary>
        static string Record(XmlNode record)
        {
            StringBuilder text = new StringBuilder(record.SelectSingleNode("Item[項目名='File']/内容").InnerText);
            foreach (XmlNode item in record.SelectNodes("Item[項目名!='File']"))
            {
                text.Append("|" + item["項目名"].InnerText + "=" + item["内容"].InnerText);
            }
            return text.ToString();
        }

        [Fact]
        public void OffsetsMoveTheStrokesAgainstTheItemRanges()
        {
            using (CallaViaRun run = new CallaViaRun())
            {
                // The stroke from (20, 20) mm lies in Before; moved 1.5 mm right and 2 mm up it lies in After only.
                string form = run.Template("form.Lorralor",
                    new[] { "Before", "Selection", "", "1", "20,19,21,21" },
                    new[] { "After", "Selection", "", "1", "24,17,26,19" });
                string page = run.Dnt("page.DNT", new[] { 20f, 20f });

                // The offset options come after the output path.
                Assert.Equal(0, run.Run("-silent", form, page, run.File("out.csv"), "-X1.5", "-Y-2"));

                // Row 1 is the page's data row, with Before empty and After set to 1.
                Assert.Equal(page + ",,1", File.ReadAllLines(run.File("out.csv"))[1]);
            }
        }

        [Fact]
        public void SilentErrorsEndWithTheirExitCodes()
        {
            using (CallaViaRun run = new CallaViaRun())
            {
                string form = run.Template("form.Lorralor", Mark);
                string page = run.Dnt("page.DNT", new[] { 105f, 15f });
                File.WriteAllText(run.File("other.Lorralor"), "<Other />");
                File.WriteAllBytes(run.File("short.DNT"), new byte[10]);

                // Each run breaks one input. With no template it returns 1, with a missing pen
                // file 2, and with no output path 3. A template of another root element returns
                // 11, a 10-byte pen file 12, and a CSV or XML path in a missing folder 21 or 22.
                Assert.Equal(1, run.Run("-silent", page, run.File("out.csv")));
                Assert.Equal(2, run.Run("-silent", form, run.File("missing.DNT"), run.File("out.csv")));
                Assert.Equal(3, run.Run("-silent", form, page));
                Assert.Equal(11, run.Run("-silent", run.File("other.Lorralor"), page, run.File("out.csv")));
                Assert.Equal(12, run.Run("-silent", form, run.File("short.DNT"), run.File("out.csv")));
                Assert.Equal(21, run.Run("-silent", form, page, run.File("none/out.csv")));
                Assert.Equal(22, run.Run("-silent", form, page, run.File("none/out.xml")));
            }
        }
    }
}
