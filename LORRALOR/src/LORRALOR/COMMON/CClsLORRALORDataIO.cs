/*
 * Moves LORRALOR data between an XML file and memory, and between one page of that data and a
 * DataGridView. Loading and saving both first set CClsSystem.RootPath to the data file's folder.
 * Paths are then turned into real paths with GetRealPath after reading, and into relative paths
 * with GetRelativePath before writing. The grid methods show each item's area as corner
 * coordinates X1,Y1,X2,Y2, and GridToData turns them back into left, top, width and height.
 * FileToData also numbers the items of each page in file order into OriginalOrder, and DataToGrid
 * places that number in a grid column.
 */
using System;
using System.Windows.Forms;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace LORRALOR.COMMON
{
    internal class CClsLORRALORDataIO
    {
        /// <summary>
        /// XMLファイルからInpputforms for Handwriting用データに変換
        /// </summary>
        /// <param name="DataFilePath"></param>
        /// <param name="LORRALORData"></param>
        public static void FileToData(string DataFilePath, ref LORRALORData LORRALORData)
        {
            // A missing file returns at once and leaves the caller's LORRALORData untouched.
            if (!File.Exists(DataFilePath))
                return;

            // RootPath is set before the GetRealPath calls below, which run while the file is
            // being read.
            CClsSystem.RootPath = Path.GetDirectoryName(DataFilePath);

            XmlSerializer serializer = new XmlSerializer(typeof(LORRALORData));
            //ドキュメント型だとエラーになるので、フラグメント型で読み込む
            XmlReaderSettings settings = new XmlReaderSettings();
            settings.ConformanceLevel = ConformanceLevel.Fragment;
            settings.IgnoreWhitespace = true;
            settings.IgnoreComments = true;
            // One parser per option kind is created and reused for every item. Each item's option
            // string is parsed and written back through OptionToString. The parsers are disposed
            // after the reader closes, even when reading failed.
            CClsMultiRecogItem mris = new CClsMultiRecogItem();
            CClsSelectionItem sis = new CClsSelectionItem();
            CClsFreeHandItem fis = new CClsFreeHandItem();
            using (XmlReader rd = XmlReader.Create(DataFilePath, settings))
            {
                try
                {
                    if (serializer.CanDeserialize(rd))
                    {
                        // Replaces the caller's object only on a successful read; a missing file,
                        // an unrecognized root or an exception leaves the passed-in LORRALORData as it
                        // was.
                        LORRALORData = (LORRALORData)serializer.Deserialize(rd);
                        foreach (LORRALORPageData pd in LORRALORData.PageData)
                        {
                            // Only non-empty paths are resolved, so empty or null file names stay
                            // as they were read.
                            if (!string.IsNullOrEmpty(pd.PDFFileName))
                                pd.PDFFileName = CClsSystem.GetRealPath(pd.PDFFileName);
                            if (!string.IsNullOrEmpty(pd.DNTFileName))
                                pd.DNTFileName = CClsSystem.GetRealPath(pd.DNTFileName);
                            // The counter restarts at 0 on each page and advances for every item
                            // of any type, so a page with three items gets 0, 1 and 2.
                            Int32 OriginalOrder = 0;
                            foreach (LORRALORItemData hd in pd.ItemData)
                            {
                                switch (hd.ItemType)
                                {
                                    case CEnmItemType.MultiRecog:
                                        mris.FromString(hd.ItemOption);
                                        hd.ItemOption = mris.OptionToString();
                                        break;
                                    case CEnmItemType.Selection:
                                        sis.FromString(hd.ItemOption);
                                        hd.ItemOption = sis.OptionToString();
                                        break;
                                    // OpenEnd items also hold a path in OutputValue, which is
                                    // resolved here and made relative again by DataToFile.
                                    case CEnmItemType.OpenEnd:
                                        fis.FromString(hd.ItemOption);
                                        hd.ItemOption = fis.OptionToString();
                                        hd.OutputValue = CClsSystem.GetRealPath(hd.OutputValue);
                                        break;
                                }
                                hd.OriginalOrder = OriginalOrder++;
                            }
                        }
                    }
                }
                catch (System.Exception)
                {
                }
                rd.Close();
            }
            fis.Dispose();
            sis.Dispose();
            mris.Dispose();
            // This runs whether or not a file was read, so data without a version string always
            // has both CSV flags switched off.
            if (string.IsNullOrEmpty(LORRALORData.LORRALORVersion))
            {
                LORRALORData.PutFilenameToCSV = false;
                LORRALORData.PutTimestampToCSV = false;
            }
        }

        /// <summary>
        /// Inpputforms for HandwritingデータからXMLファイルに変換
        /// </summary>
        /// <param name="DataFilePath"></param>
        /// <param name="LORRALORData"></param>
        public static void DataToFile(string DataFilePath, LORRALORData LORRALORData)
        {
            // The target folder is created first, so XmlWriter.Create does not fail on a missing
            // directory.
            if (!Directory.Exists(Path.GetDirectoryName(DataFilePath)))
                Directory.CreateDirectory(Path.GetDirectoryName(DataFilePath));
            CClsSystem.RootPath = Path.GetDirectoryName(DataFilePath);
            // The caller's object is changed in place: after saving, its PDF, DNT and OpenEnd
            // output paths are relative to the file's folder.
            foreach (LORRALORPageData pd in LORRALORData.PageData)
            {
                pd.PDFFileName = CClsSystem.GetRelativePath(pd.PDFFileName);
                pd.DNTFileName = CClsSystem.GetRelativePath(pd.DNTFileName);
                foreach (LORRALORItemData hd in pd.ItemData)
                {
                    if (hd.ItemType == CEnmItemType.OpenEnd)
                    {
                        hd.OutputValue = CClsSystem.GetRelativePath(hd.OutputValue);
                    }
                }
            }
            // A fixed version string is stamped on every save, so files read back by FileToData
            // keep their CSV flags.
            LORRALORData.LORRALORVersion = "2.0.2.11015";
            XmlSerializer serializer = new XmlSerializer(typeof(LORRALORData));
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Indent = true;
            settings.IndentChars = "\t";
            // Newlines in the summary are normalized to "\n" on the caller's object before
            // serialization.
            LORRALORData.LORRALORSummary = LORRALORData.LORRALORSummary.Replace(System.Environment.NewLine, "\n");
            // XmlWriter.Create creates the file or overwrites an existing one at this path.
            using (XmlWriter wt = XmlWriter.Create(DataFilePath, settings))
            {
                serializer.Serialize(wt, LORRALORData);
                wt.Close();
            }
        }
        /// <summary>
        /// DataGridViewからHCCDataへ変換
        /// </summary>
        /// <param name="PageNum"></param>
        /// <param name="grid"></param>
        /// <param name="LORRALORData"></param>
        public static void GridToData(int PageNum, DataGridView grid, LORRALORData LORRALORData)
        {
            // The page's item list is rebuilt from scratch, and the XColOriginalOrder column is
            // not read back into the new items.
            LORRALORData.PageData[PageNum].ItemData.Clear();
            LORRALORItemData itemdata;
            foreach (DataGridViewRow row in grid.Rows)
            {
                // An item is made only when a cell has a value, so empty rows such as the new-row
                // line are skipped.
                itemdata = null;
                if (row.Cells["XColItemName"].Value != null)
                {
                    if (itemdata == null)
                    {
                        itemdata = new LORRALORItemData();
                    }
                    itemdata.ItemName = row.Cells["XColItemName"].Value.ToString();
                }
                if (row.Cells["XColItemRange"].Value != null)
                {
                    // Up to four comma-separated values are read as X1,Y1,X2,Y2, and any extra
                    // values are ignored. A missing or unparsable value stays 0, because TryParse
                    // sets its output to 0 on failure. For example, "10,20,5,8" swaps to X 5..10
                    // and Y 8..20, giving Left 5, Top 8, Width 5 and Height 12.
                    string[] PtPosStr = row.Cells["XColItemRange"].Value.ToString().Split(',');
                    float X1 = 0;
                    float Y1 = 0;
                    float X2 = 0;
                    float Y2 = 0;
                    for (int n = 0; n < PtPosStr.Length; n++)
                    {
                        switch (n)
                        {
                            case 0: //X1
                                float.TryParse(PtPosStr[n], out X1);
                                break;
                            case 1: //Y1
                                float.TryParse(PtPosStr[n], out Y1);
                                break;
                            case 2: //X2
                                float.TryParse(PtPosStr[n], out X2);
                                break;
                            case 3: //Y2
                                float.TryParse(PtPosStr[n], out Y2);
                                break;
                        }
                    }
                    if (X1 > X2)
                    {
                        float t = X2;
                        X2 = X1;
                        X1 = t;
                    }
                    if (Y1 > Y2)
                    {
                        float t = Y2;
                        Y2 = Y1;
                        Y1 = t;
                    }
                    if (itemdata == null)
                    {
                        itemdata = new LORRALORItemData();
                    }
                    itemdata.Left = X1;
                    itemdata.Top = Y1;
                    itemdata.Width = X2 - X1;
                    itemdata.Height = Y2 - Y1;
                }
                if (row.Cells["XColItemType"].Value != null)
                {
                    if (itemdata == null)
                    {
                        itemdata = new LORRALORItemData();
                    }
                    // The type cell's text is parsed straight into the new item's ItemType field.
                    CClsSystem.ItemType_TryParse(row.Cells["XColItemType"].Value.ToString(), out itemdata.ItemType);
                }
                if (row.Cells["XColItemOption"].Value != null)
                {
                    if (itemdata == null)
                    {
                        itemdata = new LORRALORItemData();
                    }
                    itemdata.ItemOption = row.Cells["XColItemOption"].Value.ToString();
                }
                if (row.Cells["XColItemValue"].Value != null)
                {
                    if (itemdata == null)
                    {
                        itemdata = new LORRALORItemData();
                    }
                    itemdata.ItemValue = row.Cells["XColItemValue"].Value.ToString();
                }
                if (row.Cells["XColOutputValue"].Value != null)
                {
                    if (itemdata == null)
                    {
                        itemdata = new LORRALORItemData();
                    }
                    itemdata.OutputValue = row.Cells["XColOutputValue"].Value.ToString();
                }
                // A row whose six cells are all null, such as the new-row line, adds nothing.
                if (itemdata != null)
                {
                    LORRALORData.PageData[PageNum].ItemData.Add(itemdata);
                }
            }
        }
        /// <summary>
        /// LorraLorDataからDataGridViewへ変換
        /// </summary>
        /// <param name="PageNum"></param>
        /// <param name="grid"></param>
        /// <param name="LORRALORData"></param>
        public static void DataToGrid(int PageNum, DataGridView grid, LORRALORData LORRALORData)
        {
            // A page number past the end returns without clearing the grid, so the previous rows
            // stay visible.
            if (PageNum >= LORRALORData.PageCount)
                return;
            grid.Rows.Clear();
            foreach (LORRALORItemData itemdata in LORRALORData.PageData[PageNum].ItemData)
            {
                try
                {
                    int rowno = grid.Rows.Add();
                    grid.Rows[rowno].Cells["XColItemName"].Value = itemdata.ItemName;
                    grid.Rows[rowno].Cells["XColOutputValue"].Value = itemdata.OutputValue;
                    // Width and Height are added back to Left and Top to give the far corner, the
                    // reverse of GridToData; for example, Left 5 with Width 5 gives X2 10.
                    grid.Rows[rowno].Cells["XColItemRange"].Value = 
                        string.Format("{0},{1},{2},{3}", 
                        CClsSystem.FormatItemRange(itemdata.Left), 
                        CClsSystem.FormatItemRange(itemdata.Top), 
                        CClsSystem.FormatItemRange(itemdata.Width + itemdata.Left), 
                        CClsSystem.FormatItemRange(itemdata.Height + itemdata.Top));
                    // The type is shown as a caption looked up by "ItemType_" plus the enum name,
                    // for example "ItemType_Selection".
                    grid.Rows[rowno].Cells["XColItemType"].Value = CClsCaption.GetCaption("ItemType_" + itemdata.ItemType.ToString());
                    grid.Rows[rowno].Cells["XColItemOption"].Value = itemdata.ItemOption;
                    grid.Rows[rowno].Cells["XColItemValue"].Value = itemdata.ItemValue;
                    grid.Rows[rowno].Cells["XColOriginalOrder"].ValueType = typeof(System.Int32);
                    grid.Rows[rowno].Cells["XColOriginalOrder"].Value = itemdata.OriginalOrder;
                }
                catch
                {
                }
            }
        }
    }
}
