/*
 * Drives the main window as a user would through the Window helper, which reopens it from default
 * settings for each test. It answers the dialogs that menus open in the order given, and fails on
 * any other dialog. The Window collection makes these tests share the SavedSettings fixture, so
 * they run one after another against one registry key. Pages builds the usual template and two pen
 * files. Column, Tabs, ImagePage and Registry read results back from the grid, the tabs, the image
 * toolbar and the saved settings.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using CALLAVIA;
using LORRALOR.COMMON;
using Xunit;

namespace CallaVia.Tests
{
    /// <summary>
    /// The jobs of CallaVia's main window, performed through its menus and child windows.
    /// </summary>
    [Collection("Window")]
    public class WindowTests
    {
        /// <summary>
        /// These are the same items as the silent tests, with ranges in millimetres.
        /// </summary>
        static readonly string[] Number = { "Number", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "10,10,60,40" };
        static readonly string[] Mark = { "Mark", "Selection", "選択タイプ=チェック", "1", "100,10,120,30" };
        static readonly string[] Sign = { "Sign", "FreeHand", "画像形式=PNG;背景=False", "", "200,10,250,40" };
        /// <summary>
        /// Each answer clicks the visible button with that DialogResult, or sets the form's result
        /// if the dialog has none.
        /// </summary>
        static readonly Action<Form> Yes = Window.Press(DialogResult.Yes);
        static readonly Action<Form> No = Window.Press(DialogResult.No);
        static readonly Action<Form> Ok = Window.Press(DialogResult.OK);

        /// <summary>A template and two pen files: two, then three strokes in Number, one in Mark on page 1.</summary>
        static string[] Pages(Window w)
        {
            // Index 0 is the template and indexes 1 and 2 are the pen files. Page 1 puts a stroke
            // in each of Mark and Sign, and page 2 none.
            return new[]
            {
                w.Files.Template("form.Lorralor", Number, Mark, Sign),
                w.Files.Dnt("page1.DNT", new[] { 15f, 15f }, new[] { 20f, 20f }, new[] { 105f, 15f }, new[] { 205f, 20f }),
                w.Files.Dnt("page2.DNT", new[] { 15f, 15f }, new[] { 20f, 20f }, new[] { 30f, 25f }),
            };
        }

        /// <summary>
        /// Joins one grid column, row by row in display order, with "|". Convert.ToString turns an
        /// empty cell into "", so "3||" means Mark and Sign are empty.
        /// </summary>
        static string Column(XFrmList list, string column)
        {
            DataGridView grid = Window.Find<DataGridView>(list, "XLstItemData");
            return string.Join("|", grid.Rows.Cast<DataGridViewRow>().Select(r => Convert.ToString(r.Cells[column].Value)));
        }

        static string Tabs(XFrmList list)
        {
            return string.Join("|", Window.Find<TabControl>(list, "XTabPage").TabPages.Cast<TabPage>().Select(t => t.Text));
        }

        static string ImagePage(Window w)
        {
            // The label reads "current / total" pages, for example "1 / 3".
            return Window.Find<ToolStrip>(w.Child<XFrmImage>(), "XPnlMovePage").Items["XLblPage"].Text;
        }

        /// <summary>
        /// Reads a value under HKCU\SOFTWARE\LORRALOR2. An empty key reads the root key itself, and
        /// a key that is absent throws.
        /// </summary>
        static string Registry(string key, string name)
        {
            using (Microsoft.Win32.RegistryKey settings = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"SOFTWARE\LORRALOR2\" + key))
            {
                return Convert.ToString(settings.GetValue(name));
            }
        }

        [Fact]
        public void OpenTemplateThenPenFilesWithTheirMargins()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                string page3 = w.Files.Dnt("page3.DNT", new[] { 15f, 15f });
                // The calibration list holds an entry for page1.DNT only, as name=x,y.
                File.WriteAllText(w.Files.File("CalibrationList.hcl"), "page1.DNT=1.5,2\n");
                // These A4 defaults are set before Start, so a page without its own calibration
                // takes them when it opens.
                CClsSysInfo.A4MarginLeft = 3;
                CClsSysInfo.A4MarginTop = 4;
                w.Start();

                // A rooted path makes Choose open the folder first, then type the file name.
                w.Menu("XMnuOpenLORRALORFile", Window.Choose(f[0]));
                Assert.Equal("Number|Mark|Sign", Column(w.Child<XFrmList>(), "XColItemName"));
                Assert.Equal("1 / 1", ImagePage(w));

                // Three files for a one-page template: two more template sets, pages in file-name order.
                w.Menu("XMnuOpenDNTFile", Window.Choose(page3, f[2], f[1]));
                // After the three files load, the image shows the first of three pages.
                XFrmList list = w.Child<XFrmList>();
                Assert.Equal("page1|page2|page3", Tabs(list));
                Assert.Equal("1 / 3", ImagePage(w));
                // page1 from the calibration list; page2 (unrotated A4) from the A4 defaults, left to Y and top to X.
                Assert.Equal("1.5,2|4,3|4,3", string.Join("|", list.LORRALORData.PageData.Select(p => p.MarginX + "," + p.MarginY)));
            }
        }

        [Fact]
        public void CommandLineDropAndPageDivisionOpenPenFiles()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                // These are command-line arguments: the template and one pen file give a single
                // tab.
                w.Start(f[0], f[1]);
                Assert.Equal("page1", Tabs(w.Child<XFrmList>()));
                // The pen-file menu is enabled once a template is loaded.
                Assert.True(Window.Item(w.Main.MainMenuStrip.Items, "XMnuOpenDNTFile").Enabled);

                // The drop holds the template and both pen files out of order, and the tabs come
                // out sorted by name.
                DataObject drop = new DataObject(DataFormats.FileDrop, new[] { f[0], f[2], f[1] });
                DragEventArgs e = new DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.None);
                // One DragEventArgs is shared, so the Copy effect set on entry is there for the
                // drop.
                w.Raise(w.Main, "OnDragEnter", e);
                Assert.Equal(DragDropEffects.Copy, e.Effect);
                w.Raise(w.Main, "OnDragDrop", e);
                Assert.Equal("page1|page2", Tabs(w.Child<XFrmList>()));

                // Without HCCDIV.EXE beside the program, page division reloads the template and asks for the pen files.
                Assert.False(File.Exists(Path.Combine(CClsPath.ExePath, "HCCDIV.EXE")));
                // Choosing only page 2 leaves that page's tab alone.
                w.Menu("XMnuDividePage", Window.Choose(f[2]));
                Assert.Equal("page2", Tabs(w.Child<XFrmList>()));
            }
        }

        [Fact]
        public void ConvertCurrentPageThenAllPages()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1], f[2]);
                XFrmList list = w.Child<XFrmList>();
                // Selecting the second tab makes page 2 the current page.
                Window.Find<TabControl>(list, "XTabPage").SelectedIndex = 1;

                // Yes confirms the conversion and Ok closes the report. Only page 2 gets values,
                // so page 1's item values stay empty.
                w.Menu("XMnuStart", Yes, Ok);
                Assert.Equal("3||", Column(list, "XColOutputValue"));
                Assert.Equal("", string.Join("", list.LORRALORData.PageData[0].ItemData.Select(i => i.OutputValue)));

                w.Menu("XMnuConvertAll", Yes, Ok);
                Window.Find<TabControl>(list, "XTabPage").SelectedIndex = 0;
                // The template's own folder is named by its file name without the extension;
                // results and copies go under it.
                string folder = w.Files.File("form");
                string image = Path.Combine(folder, "Result", "Image", "001.png");
                Assert.Equal("2|1|" + image, Column(list, "XColOutputValue"));
                Assert.True(File.Exists(image));
                // The pen files were copied under the template's folder, named by the copy rule, and the pages point at the copies.
                string copy = Path.Combine(folder, "DNT", "form_" + DateTime.Now.ToString("yyyyMMdd") + "_");
                // Only the start and the end of the copy's name are checked. With the time option
                // on, something may fall between the date and the page name.
                Assert.StartsWith(copy, list.LORRALORData.PageData[0].DNTFileName);
                Assert.EndsWith("_page1.DNT", list.LORRALORData.PageData[0].DNTFileName);
                Assert.True(File.Exists(list.LORRALORData.PageData[1].DNTFileName));
                Assert.True(Directory.Exists(Path.Combine(folder, "Result", "CSV")));
            }
        }

        [Fact]
        public void CalibrationDialogSetsMarginsListAndDefaults()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                string page3 = w.Files.Dnt("page3.DNT", new[] { 15f, 15f });
                w.Start(f[0], f[1], f[2]);
                // Apply stays disabled until both offsets are typed. The current-page choice
                // limits the change to page 1, and the default checkbox also stores it as the A4
                // defaults.
                Action<Form> calibrate = d =>
                {
                    Button apply = Window.Find<Button>(d, "XBtnApply");
                    Assert.False(apply.Enabled);
                    Window.Find<TextBox>(d, "XTxtHorizontal").Text = "1.5";
                    Window.Find<TextBox>(d, "XTxtVertical").Text = "-2";
                    Assert.True(apply.Enabled);
                    Window.Find<RadioButton>(d, "XOptCurrentPage").Checked = true;
                    Window.Find<CheckBox>(d, "XChkSaveToDefault").Checked = true;
                    Window.Find<Button>(d, "XBtnOk").PerformClick();
                };
                w.Menu("XMnuCalibration", calibrate);

                LORRALORData data = w.Child<XFrmList>().LORRALORData;
                // Only page 1 takes 1.5,-2, and page 2 keeps 0,0.
                Assert.Equal("1.5,-2|0,0", string.Join("|", data.PageData.Select(p => p.MarginX + "," + p.MarginY)));
                Assert.Contains("page1.DNT=1.5,-2", File.ReadAllLines(w.Files.File("CalibrationList.hcl")));
                // A culture with a decimal comma saves the list so that it reads back.
                CultureInfo culture = Thread.CurrentThread.CurrentCulture;
                Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
                try
                {
                    XClsAppInfo.PutAppInfo();
                    XClsAppInfo.GetAppInfo();
                }
                finally
                {
                    Thread.CurrentThread.CurrentCulture = culture;
                }
                // The list is keyed by the page's pen-file path, with X as the SizeF width and Y
                // as its height.
                Assert.Equal(new SizeF(1.5f, -2f), XClsAppInfo.CalibrationList[data.PageData[0].DNTFileName]);
                // Left takes the vertical -2 and Top the horizontal 1.5, the same swap applied to
                // the A4 defaults on opening.
                Assert.Equal("-2", Registry("", "A4MarginLeft"));
                Assert.Equal("1.5", Registry("", "A4MarginTop"));

                // A pen file without a calibration of its own reads the saved defaults back.
                w.Menu("XMnuOpenDNTFile", Window.Choose(page3));
                data = w.Child<XFrmList>().LORRALORData;
                Assert.Equal(1.5f, data.PageData[0].MarginX);
                Assert.Equal(-2f, data.PageData[0].MarginY);

                // Dragging the ink 48 pixels (12.7 mm at 96 dpi) right adds to the margins of the page shown;
                // calibration alone leaves nothing unsaved to ask about on exit.
                Control picture = w.Child<XFrmImage>().PDFControl;
                w.Raise(picture, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0));
                w.Raise(picture, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, 148, 100, 0));
                w.Raise(picture, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 148, 100, 0));
                // 48 px at 96 dpi is 0.5 in, or 12.7 mm, so X goes from 1.5 to 14.2, compared to
                // one decimal place.
                Assert.Equal(14.2, data.PageData[0].MarginX, 1);
                // The list gains page3's entry with the new X and an unchanged Y of -2.
                Assert.Contains("page3.DNT=" + data.PageData[0].MarginX + ",-2", File.ReadAllLines(w.Files.File("CalibrationList.hcl")));
                // No answer is given, so any question on exit fails the test.
                w.Menu("XMnuExit");
                Assert.False(w.Main.Visible);
            }
        }

        [Fact]
        public void ExportCsvToANewFileThenAppend()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1], f[2]);
                w.Menu("XMnuConvertAll", Yes, Ok);
                // The save dialog starts in the CSV folder made for the template.
                string csv = Path.Combine(w.Files.File("form"), "Result", "CSV", "out.csv");

                // Yes confirms, the file name is typed without a folder so the dialog stays in its
                // start folder, and Ok closes the report.
                w.Menu("XMnuCreateNewFile", Yes, Window.Choose("out.csv"), Ok);
                string image = Path.Combine(w.Files.File("form"), "Result", "Image", "001.png");
                // One row a template set, each with its pen file (the copy that was converted) under the header's first column.
                List<LORRALORPageData> pages = w.Child<XFrmList>().LORRALORData.PageData;
                // Each row starts with the converted copy's path. Page 2's empty Mark and Sign
                // leave two trailing commas.
                string[] rows = { "File,Number,Mark,Sign", pages[0].DNTFileName + ",2,1," + image, pages[1].DNTFileName + ",3,," };
                Assert.Equal(rows, File.ReadAllLines(csv, Encoding.GetEncoding("shift_jis")));

                w.Menu("XMnuAppend", Yes, Window.Choose("out.csv"), Ok);
                // Appending adds only the data rows again, not a second header.
                Assert.Equal(rows.Concat(rows.Skip(1)), File.ReadAllLines(csv, Encoding.GetEncoding("shift_jis")));
            }
        }

        [Fact]
        public void SummaryWindowShowsTheTemplate()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1]);
                w.Menu("XMnuDispLORRALORSummaryWindow");
                XFrmLORRALORSummary summary = w.Child<XFrmLORRALORSummary>();
                // The template name is read-only. The pen-file column is switched on with the
                // caption "File", the header that the CSV export writes.
                Assert.Equal("F", Window.Find<TextBox>(summary, "XTxtLORRALORName").Text);
                Assert.True(Window.Find<TextBox>(summary, "XTxtLORRALORName").ReadOnly);
                Assert.True(Window.Find<CheckBox>(summary, "XChkPutFilenameToCSV").Checked);
                Assert.Equal("File", Window.Find<TextBox>(summary, "XTxtDNTFileCaption").Text);
            }
        }

        [Fact]
        public void ListAndImageFollowEachOthersPageAndItem()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1], f[2]);
                XFrmList list = w.Child<XFrmList>();
                XFrmImage image = w.Child<XFrmImage>();
                TabControl tabs = Window.Find<TabControl>(list, "XTabPage");
                DataGridView grid = Window.Find<DataGridView>(list, "XLstItemData");

                tabs.SelectedIndex = 1;
                // NowPage counts from 1, so the second tab is image page 2. The first-page button
                // then brings the list back to tab 0.
                Assert.Equal(2, image.NowPage);
                w.Perform(() => Window.Find<ToolStrip>(image, "XPnlMovePage").Items["XBtnMoveFirstPage"].PerformClick());
                Assert.Equal(1, list.NowPage);
                Assert.Equal(0, tabs.SelectedIndex);

                // A click on Mark (100,10)-(120,30) mm in the image selects its row; a row chosen in the list
                // (Sign, 200 mm from the left) is framed red in the image, at 96 dpi.
                w.Click(image.PDFControl, MouseButtons.Left, 400, 60);
                Assert.Equal(new[] { 1 }, grid.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index));
                Rectangle cell = grid.GetCellDisplayRectangle(0, 2, false);
                // Cell (0, 2) is Sign's row.
                w.Click(grid, MouseButtons.Left, cell.X + 5, cell.Y + 5);
                using (Bitmap page = new Bitmap(image.PDFControl.Width, image.PDFControl.Height))
                {
                    image.PDFControl.DrawToBitmap(page, new Rectangle(Point.Empty, page.Size));
                    // Sign's left edge at 200 mm is 756 px and Mark's at 100 mm is 378 px. A
                    // height of 100 px, about 26.5 mm, lies inside both ranges. Only the newly
                    // selected row is framed red.
                    Assert.Equal(Color.Red.ToArgb(), page.GetPixel(756, 100).ToArgb());
                    Assert.NotEqual(Color.Red.ToArgb(), page.GetPixel(378, 100).ToArgb());
                }
            }
        }

        [Fact]
        public void ValueCorrectedByHandInTheListIsExported()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1]);
                w.Menu("XMnuConvertAll", Yes, Ok);
                XFrmList list = w.Child<XFrmList>();
                DataGridView grid = Window.Find<DataGridView>(list, "XLstItemData");

                // Clicking column 1 of row 0 opens an edit box over Number's value, 2.
                w.Raise(grid, "OnCellMouseClick", new DataGridViewCellMouseEventArgs(1, 0, 5, 5, new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)));
                TextBox box = Window.Find<TextBox>(list, "XTxtOutputValue");
                Assert.True(box.Visible);
                Assert.Equal("2", box.Text);
                box.Text = "7";
                // Leaving the box commits 7 and hides the box.
                w.Raise(box, "OnLeave", EventArgs.Empty);
                Assert.False(box.Visible);
                Assert.Equal("7|1", Column(list, "XColOutputValue").Substring(0, 3));

                w.Menu("XMnuCreateNewFile", Yes, Window.Choose("out.csv"), Ok);
                string csv = Path.Combine(w.Files.File("form"), "Result", "CSV", "out.csv");
                Assert.StartsWith(list.LORRALORData.PageData[0].DNTFileName + ",7,1,", File.ReadAllLines(csv)[1]);

                // A file that cannot be written is reported, and the new value still counts as unsaved.
                w.Raise(grid, "OnCellMouseClick", new DataGridViewCellMouseEventArgs(1, 0, 5, 5, new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)));
                box.Text = "8";
                w.Raise(box, "OnLeave", EventArgs.Empty);
                // FileShare.None keeps the CSV from being written while the append runs. The last
                // answer, Ok, dismisses the report of that failure.
                using (File.Open(csv, FileMode.Open, FileAccess.Read, FileShare.None))
                {
                    w.Menu("XMnuAppend", Yes, Window.Choose("out.csv"), Ok);
                }
                // Close asks about the unsaved 8, and Yes lets it close. Perform then checks that
                // no answer is left over.
                w.Perform(w.Main.Close, Yes);
            }
        }

        [Fact]
        public void DoubleClickOnAnImageValueOpensTheFile()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                // The desktop's opener, as Mono finds it on the PATH: it notes what it was asked to open.
                string opener = w.Files.File("xdg-open");
                // The script writes its first argument to a file named after itself plus ".log".
                File.WriteAllText(opener, "#!/bin/sh\necho \"$1\" > \"$0.log\"\n");
                System.Diagnostics.Process.Start("chmod", "755 " + opener).WaitForExit();
                string path = Environment.GetEnvironmentVariable("PATH");
                // The test folder goes first on PATH, with the Unix ':' separator, so this script
                // is found before any other opener.
                Environment.SetEnvironmentVariable("PATH", w.Files.Folder + ":" + path);
                try
                {
                    w.Start(f[0], f[1]);
                    w.Menu("XMnuConvertAll", Yes, Ok);
                    DataGridView grid = Window.Find<DataGridView>(w.Child<XFrmList>(), "XLstItemData");
                    // Row 2 is Sign, whose value after conversion is the path of its image.
                    w.Raise(grid, "OnCellMouseDoubleClick", new DataGridViewCellMouseEventArgs(1, 2, 5, 5, new MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)));
                    // The opener runs on its own, so the test waits up to 100 pumps of about 100
                    // ms each for the log.
                    for (int i = 0; i < 100 && !File.Exists(opener + ".log"); i++)
                    {
                        Window.Pump();
                    }
                    Assert.Equal(Path.Combine(w.Files.File("form"), "Result", "Image", "001.png"), File.ReadAllText(opener + ".log").Trim());
                }
                finally
                {
                    Environment.SetEnvironmentVariable("PATH", path);
                }
            }
        }

        [Fact]
        public void SortAndColumnsOfTheListAreSaved()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1]);
                XFrmList list = w.Child<XFrmList>();
                DataGridView grid = Window.Find<DataGridView>(list, "XLstItemData");
                // Row -1 is the header row, so this is a click on the header of column 0.
                DataGridViewCellMouseEventArgs header = new DataGridViewCellMouseEventArgs(0, -1, 5, 5, new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));

                w.Raise(grid, "OnColumnHeaderMouseClick", header);
                // The first click sorts ascending by item name, and the second click reverses it.
                Assert.Equal("Mark|Number|Sign", Column(list, "XColItemName"));
                w.Raise(grid, "OnColumnHeaderMouseClick", header);
                Assert.Equal("Sign|Number|Mark", Column(list, "XColItemName"));
                // A right click on a header opens the menu of columns to show.
                ContextMenuStrip menu = grid.Columns[0].HeaderCell.ContextMenuStrip;
                // The right click is on column 1's header, but the menu checked is the one taken
                // from column 0's header cell.
                w.Raise(grid, "OnColumnHeaderMouseClick", new DataGridViewCellMouseEventArgs(1, -1, 5, 5, new MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)));
                Assert.True(menu.Visible);
                Window.Item(menu.Items, "XMnuShowItemOption").PerformClick();
                Assert.False(grid.Columns["XColItemOption"].Visible);

                // Closing the list writes its sort and columns under the CALLAVIA key.
                w.Perform(list.Close);
                Assert.Equal("Descending", Registry("CALLAVIA", "AttributeFormSortOrder"));
                Assert.Equal("ItemName", Registry("CALLAVIA", "AttributeFormSortKey"));
                Assert.Equal("False", Registry("CALLAVIA", "AttributeFormShowItemOption"));

                // The list opened again keeps them.
                w.Menu("XMnuDispListWindow");
                list = w.Child<XFrmList>();
                Assert.Equal("Sign|Number|Mark", Column(list, "XColItemName"));
                Assert.False(Window.Find<DataGridView>(list, "XLstItemData").Columns["XColItemOption"].Visible);
            }
        }

        [Fact]
        public void PageSummaryIsEditedFromTheTab()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1], f[2]);
                XFrmList list = w.Child<XFrmList>();
                TabControl tabs = Window.Find<TabControl>(list, "XTabPage");
                // A right click inside the second tab's rectangle opens that page's summary
                // dialog.
                Rectangle tab = tabs.GetTabRect(1);
                Action<Form> summary = d =>
                {
                    Window.Find<TextBox>(d, "XTxtPageSummary").Text = "second sheet";
                    Window.Find<Button>(d, "XBtnOk").PerformClick();
                };
                w.Click(tabs, MouseButtons.Right, tab.X + 5, tab.Y + 5, summary);
                Assert.Equal("second sheet", list.LORRALORData.PageData[1].PageSummary);
                // The summary is also shown as the tab's tooltip.
                Assert.Equal("second sheet", tabs.TabPages[1].ToolTipText);
            }
        }

        [Fact]
        public void OptionsAreKeptAndTheListFollows()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1]);
                Action<Form> options = d =>
                {
                    Window.Find<TextBox>(d, "XTxtDNTInitialDirectory").Text = w.Files.Folder;
                    Window.Find<CheckBox>(d, "XChkAddTime").Checked = false;
                    // The assertions below tie these choices to a descending sort by item name.
                    Window.Find<ComboBox>(d, "XLstSortOrder").SelectedIndex = 2;
                    Window.Find<ComboBox>(d, "XLstSortKey").SelectedIndex = 0;
                    CheckedListBox columns = Window.Find<CheckedListBox>(d, "XLstDisplayOrder");
                    // Hiding the fifth entry of the display order hides the item-option column.
                    columns.SelectedIndex = 4;
                    Window.Find<Button>(d, "XBtnHide").PerformClick();
                    Window.Find<Button>(d, "XBtnOk").PerformClick();
                };
                w.Menu("XMnuOption", options);
                XFrmList list = w.Child<XFrmList>();
                Assert.Equal("Sign|Number|Mark", Column(list, "XColItemName"));
                Assert.False(Window.Find<DataGridView>(list, "XLstItemData").Columns["XColItemOption"].Visible);
                // The list follows the options at once, and the initial pen-file folder is kept in
                // XClsAppInfo.
                Assert.Equal(w.Files.Folder, XClsAppInfo.DNTInitialDirectory);

                // The pen-file copies are now named without the time.
                w.Menu("XMnuConvertAll", Yes, Ok);
                // With the time option off, the copy's name is exactly form_, the date, then
                // _page1.DNT.
                Assert.Equal(Path.Combine(w.Files.File("form"), "DNT", "form_" + DateTime.Now.ToString("yyyyMMdd") + "_page1.DNT"),
                    list.LORRALORData.PageData[0].DNTFileName);
            }
        }

        [Fact]
        public void ExitAsksAboutUnsavedResultsAndKeepsTheWindowState()
        {
            using (Window w = new Window())
            {
                string[] f = Pages(w);
                w.Start(f[0], f[1]);
                w.Menu("XMnuConvertAll", Yes, Ok);
                // This size is set after conversion, so there are unsaved results to ask about.
                w.Main.Size = new Size(700, 500);

                // No keeps the window open, and Yes closes it and stores its size under CALLAVIA.
                w.Menu("XMnuExit", No);
                Assert.True(w.Main.Visible);
                w.Menu("XMnuExit", Yes);
                Assert.False(w.Main.Visible);
                Assert.Equal("700", Registry("CALLAVIA", "WindowSizeWidth"));
                Assert.Equal("500", Registry("CALLAVIA", "WindowSizeHeight"));
            }
        }
    }
}
