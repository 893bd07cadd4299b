/*
 * Keeps the application's settings in static fields and moves them between those fields and three
 * stores: a registry key under the root that CClsSysInfo.GetRootKey returns, a name=value text
 * file in CClsPath.SysPath, and a calibration list file in LORRALORInitialDirectory. Loading runs
 * through GetAppInfo. The registry reader and the file reader each build a string dictionary, and
 * SetAppInfoValue parses it into the fields. Saving runs through PutAppInfo, where PutAppInfoValue
 * turns the fields back into strings for the registry. Nothing in this class writes the text file.
 * Almost every I/O or parse failure is caught and ignored, and what a bad value leaves behind is
 * decided per key in SetAppInfoValue.
 */
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;
using System.Drawing;

namespace LORRALOR.COMMON
{
    #region Info Ini

    //. Class Name: XClsAppInfo
    //. Function: Infylization the Registry of the Application
    //==========================================================

    class XClsAppInfo
    {
        /// <summary>
        /// Name of the text settings file. It is joined to CClsPath.SysPath and only ever read, so
        /// values placed there reach the registry on the next PutAppInfo.
        /// </summary>
        private static string AppInfoFile = "CALLAVIA.ini";

        // registry key
        private static string RegKey = @"SOFTWARE\LORRALOR2\CALLAVIA";
        /// <summary>
        /// File name joined to LORRALORInitialDirectory both when reading and when writing, so the
        /// list moves with that folder.
        /// </summary>
        private static string CalibrationListFile = "CalibrationList.hcl";

        #region Registory Key Field Value

        public static bool SaveWindowPos = true;
        public static FormWindowState WindowState = FormWindowState.Normal;
        /// <summary>
        /// The Int32.MinValue sizes and points stay in place only when neither store has the
        /// matching key. If never changed, they are saved as "-2147483648" and read back to the
        /// same value.
        /// </summary>
        public static Size WindowSize = new Size(Int32.MinValue, Int32.MinValue);
        public static Point WindowLocation = new Point(Int32.MinValue, Int32.MinValue);
        public static Point DialogLocation = new Point(Int32.MinValue, Int32.MinValue);
        public static FormWindowState ImageFormState = FormWindowState.Normal;
        public static Size ImageFormSize = new Size(Int32.MinValue, Int32.MinValue);
        public static Point ImageFormLocation = new Point(Int32.MinValue, Int32.MinValue);
        /// <summary>
        /// Defaults to 100. It is read with float.TryParse and written with ToString, both in the
        /// current culture.
        /// </summary>
        public static float ImageFormScale = 100f;
        public static FormWindowState AttributeFormState = FormWindowState.Normal;
        public static Size AttributeFormSize = new Size(Int32.MinValue, Int32.MinValue);
        public static Point AttributeFormLocation = new Point(Int32.MinValue, Int32.MinValue);
        public static FormWindowState LORRALORSummaryFormState = FormWindowState.Normal;
        public static Size LORRALORSummaryFormSize = new Size(Int32.MinValue, Int32.MinValue);
        public static Point LORRALORSummaryFormLocation = new Point(Int32.MinValue, Int32.MinValue);
        public static string DNTInitialDirectory = "";
        /// <summary>
        /// Besides being a stored setting, this folder decides where the calibration list is read
        /// and written, and it is the root for its relative paths.
        /// </summary>
        public static string LORRALORInitialDirectory = "";
        public static string CSVInitialDirectory = "";
        /// <summary>
        /// Maps a full path to a width and height. GetCaribrationList rebuilds it from disk and
        /// PutCalibrationList rewrites the file from it.
        /// </summary>
        public static Dictionary<string, SizeF> CalibrationList = new Dictionary<string, SizeF>();
        // - 並べ替え情報の保存
        public static bool SaveAttributeFormSortOrder = true;
        public static SortOrder AttributeFormSortOrder = SortOrder.None;
        public static ItemDataCompare.SortKey AttributeFormSortKey = ItemDataCompare.SortKey.OriginalOrder;
        // - 表示アイテムと表示順序
        public static bool SaveAttributeFormDisplayOrder = true;
        public static bool AttributeFormShowItemName = true;
        public static bool AttributeFormShowOutputValue = true;
        public static bool AttributeFormShowItemRange = false;
        public static bool AttributeFormShowItemType = false;
        public static bool AttributeFormShowItemOption = true;
        public static bool AttributeFormShowItemValue = true;
        /// <summary>
        /// Seven slots, 0 to 6. SetAppInfoValue only overwrites existing slots by position and
        /// never adds or removes any, so the list length stays seven whatever is stored.
        /// </summary>
        public static List<int> AttributeFormDisplayIndex = new List<int>(new int[] { 0, 1, 2, 3, 4, 5, 6 });
        // - 取り込みDNTファイル条件設定
        public static bool DNTFileAddDate = true;
        /// <summary>
        /// Like every bool here, these are stored as "True" or "False" and read back with
        /// bool.TryParse.
        /// </summary>
        public static bool DNTFileAddTime = true;

        #endregion

        /// <summary>
        /// レジストリ情報を取得する
        /// </summary>
        public static void GetAppInfo()
        {
            // The ini file is read after the registry, so a key present in both takes its value
            // from the file. The calibration list comes last because its folder is
            // LORRALORInitialDirectory, which either source may set.
            GetAppInfoFromRegistry();
            GetAppInfoFromFile();
            GetCaribrationList();
        }
        /// <summary>
        /// レジストリ情報を書き込む
        /// </summary>
        public static void PutAppInfo()
        {
            // Saving has no file step. Values that came from the ini file are written to the
            // registry here, so afterwards both sources agree until the file is edited again.
            PutAppInfoToRegistry();
            PutCalibrationList();
        }

        //. =============================

        // ファイルに定義された情報の取得
        // GetAppInfoFromFile
        private static void GetAppInfoFromFile()
        {
            string SourceFName = Path.Combine(CClsPath.SysPath, AppInfoFile);
            // When the file is missing, the empty dictionary still goes to SetAppInfoValue, which
            // then changes nothing.
            Dictionary<string, string> lstAppInfo = new Dictionary<string, string>();
            if (File.Exists(SourceFName))
            {
                string strLine;
                string strName;
                string strValue;
                using (StreamReader sr = new StreamReader(SourceFName, Encoding.Default))
                {
                    // Read the Initial data from the file
                    while ((strLine = sr.ReadLine()) != null)
                    {
                        // The split is at the first '=', so the value may itself contain '='. For
                        // example, "A = b=c" gives name "A" and value "b=c". Lines without '=' are
                        // skipped, and both parts are trimmed.
                        int idx = strLine.IndexOf('=');
                        if (idx != -1)
                        {
                            strName = strLine.Substring(0, idx).Trim();
                            strValue = strLine.Substring(idx + 1, strLine.Length - idx - 1).Trim();
                            try
                            {
                                // Dictionary.Add throws on a name already seen, and that throw is
                                // swallowed, so the first line for a name wins and later repeats
                                // are ignored.
                                lstAppInfo.Add(strName, strValue);
                            }
                            catch (Exception)
                            {
                            }
                        }
                    }
                }
            }
            // Set Value
            SetAppInfoValue(lstAppInfo);
        }
        // キャリブレーションリストを書き出す
        private static void PutCalibrationList()
        {
            // With no folder set, nothing is written and any in-memory calibration changes are not
            // saved.
            if (LORRALORInitialDirectory == "") return;
            string SourceFName = Path.Combine(LORRALORInitialDirectory, CalibrationListFile);
            try
            {
                // The same folder is set as CClsSystem.RootPath here and in GetCaribrationList
                // before any path conversion, so keys are turned to and from their saved form
                // against one root.
                CClsSystem.RootPath = LORRALORInitialDirectory;
                // The file is overwritten (append is false) from the dictionary on each save. An
                // empty list therefore leaves an empty file, and an exception partway through
                // stops the writing with only the earlier lines in the file.
                using (StreamWriter sw = new StreamWriter(SourceFName, false, Encoding.Default))
                {
                    string strLine;
                    foreach (KeyValuePair<string, System.Drawing.SizeF> pair in CalibrationList)
                    {
                        // Each line is "path=width,height". Width and height use the invariant
                        // culture, so the decimal separator is always '.' and the line splits into
                        // two parts on reading.
                        strLine = CClsSystem.GetRelativePath(pair.Key) + "=" + pair.Value.Width.ToString(CultureInfo.InvariantCulture) + "," + pair.Value.Height.ToString(CultureInfo.InvariantCulture);
                        sw.WriteLine(strLine);
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        // キャリブレーションリストを読み込む
        public static void GetCaribrationList()
        {
            // An empty LORRALORInitialDirectory resolves the list file against the working folder; a
            // missing file throws inside the try and leaves the list empty.
            string SourceFName = Path.Combine(LORRALORInitialDirectory, CalibrationListFile);
            try
            {
                CClsSystem.RootPath = LORRALORInitialDirectory;
                // Clearing before reading makes a reload replace the list rather than merge into
                // it.
                CalibrationList.Clear();
                using (StreamReader sr = new StreamReader(SourceFName, Encoding.Default))
                {
                    string stline = "";
                    while ((stline = sr.ReadLine()) != null)
                    {
                        // The split is on every '=', unlike the ini reader. A line whose path
                        // contains '=' gives more than two parts and is skipped. Neither part is
                        // trimmed.
                        string[] parts = stline.Split(new char[] { '=' });
                        if (parts.Length == 2)
                        {
                            string key = CClsSystem.GetRealPath(parts[0]);
                            // For example, "x=1.5,2" gives the key from GetRealPath("x") with a
                            // width of 1.5 and a height of 2.
                            string[] lValue = parts[1].Split(new char[] { ',' });
                            if (lValue.Length == 2)
                            {
                                try
                                {
                                    // A value that does not parse throws into the inner catch,
                                    // which skips only that line and keeps reading.
                                    float X = float.Parse(lValue[0], CultureInfo.InvariantCulture);
                                    float Y = float.Parse(lValue[1], CultureInfo.InvariantCulture);
                                    SizeF value = new SizeF(X, Y);
                                    // The remove-then-add means a later line for the same resolved
                                    // path replaces an earlier one. This is the opposite of the
                                    // ini reader, where the first line wins.
                                    if (CalibrationList.ContainsKey(key))
                                    {
                                        CalibrationList.Remove(key);
                                    }
                                    CalibrationList.Add(key, value);
                                }
                                catch (Exception)
                                {
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        // ============================

        // レジストリからのアプリケーション情報の取得
        // GetAppInfoFromRegistry
        private static void GetAppInfoFromRegistry()
        {
            Dictionary<string, string> lstAppInfo = new Dictionary<string, string>();
            // Root key from CClsSysInfo. The application's subkey is opened beneath it.
            RegistryKey RegKeyView = CClsSysInfo.GetRootKey();
            try
            {
                // レジストリキーを開く
                RegKeyView = RegKeyView.OpenSubKey(RegKey);
                // Value Nameの取得
                foreach (string ValueName in RegKeyView.GetValueNames())
                {
                    // Key Valueの取得
                    string strValue = RegKeyView.GetValue(ValueName).ToString();
                    try
                    {
                        lstAppInfo.Add(ValueName, strValue);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            catch (Exception)
            {	// ignore
            }
            // Set Value
            SetAppInfoValue(lstAppInfo);
        }

        // アプリケーション情報のセット
        private static void SetAppInfoValue(Dictionary<string, string> lstAppInfo)
        {
            // Keys are matched by exact, case-sensitive name, and unknown keys are ignored. The
            // order of keys in the dictionary does not matter because each case sets its own
            // field.
            foreach (KeyValuePair<string, string> pair in lstAppInfo)
            {
                switch (pair.Key)
                {
                    // - 位置とサイズの保存
                    case "SaveWindowPos":
                        bool bVal;
                        // On failure TryParse sets bVal to false, so any unrecognised text, such
                        // as "1" or "yes", turns the setting off rather than restoring its default
                        // of true.
                        bool.TryParse(pair.Value, out bVal);
                        SaveWindowPos = bVal;
                        break;
                    case "WindowState":
                        int iVal;
                        // The state resets to Normal first, then only the exact enum names match.
                        // For example, "maximized" in lower case stays Normal.
                        WindowState = FormWindowState.Normal;
                        if (pair.Value == FormWindowState.Minimized.ToString())
                            WindowState = FormWindowState.Minimized;
                        if (pair.Value == FormWindowState.Maximized.ToString())
                            WindowState = FormWindowState.Maximized;
                        break;
                    case "WindowSizeWidth":
                        // On failure iVal becomes 0, so a bad value such as "abc" gives a width of
                        // 0, not the Int32.MinValue default. Size and Point are structs held in
                        // fields, so setting Width through the field changes the stored value in
                        // place.
                        int.TryParse(pair.Value, out iVal);
                        WindowSize.Width = iVal;
                        break;
                    case "WindowSizeHeight":
                        int.TryParse(pair.Value, out iVal);
                        WindowSize.Height = iVal;
                        break;
                    case "WindowLocationX":
                        int.TryParse(pair.Value, out iVal);
                        WindowLocation.X = iVal;
                        break;
                    case "WindowLocationY":
                        int.TryParse(pair.Value, out iVal);
                        WindowLocation.Y = iVal;
                        break;
                    case "DialogLocationX":
                        int.TryParse(pair.Value, out iVal);
                        DialogLocation.X = iVal;
                        break;
                    case "DialogLocationY":
                        int.TryParse(pair.Value, out iVal);
                        DialogLocation.Y = iVal;
                        break;
                    case "ImageFormState":
                        ImageFormState = FormWindowState.Normal;
                        if (pair.Value == FormWindowState.Minimized.ToString())
                            ImageFormState = FormWindowState.Minimized;
                        if (pair.Value == FormWindowState.Maximized.ToString())
                            ImageFormState = FormWindowState.Maximized;
                        break;
                    case "ImageFormSizeWidth":
                        int.TryParse(pair.Value, out iVal);
                        ImageFormSize.Width = iVal;
                        break;
                    case "ImageFormSizeHeight":
                        int.TryParse(pair.Value, out iVal);
                        ImageFormSize.Height = iVal;
                        break;
                    case "ImageFormLocationX":
                        int.TryParse(pair.Value, out iVal);
                        ImageFormLocation.X = iVal;
                        break;
                    case "ImageFormLocationY":
                        int.TryParse(pair.Value, out iVal);
                        ImageFormLocation.Y = iVal;
                        break;
                    case "ImageFormScale":
                        // TryParse writes straight into the field, so a failed parse sets the
                        // scale to 0, not 100. For example, "125.5" saved under a culture that
                        // uses '.' does not parse under one that uses ','.
                        float.TryParse(pair.Value, out ImageFormScale);
                        break;
                    case "AttributeFormState":
                        AttributeFormState = FormWindowState.Normal;
                        if (pair.Value == FormWindowState.Minimized.ToString())
                            AttributeFormState = FormWindowState.Minimized;
                        if (pair.Value == FormWindowState.Maximized.ToString())
                            AttributeFormState = FormWindowState.Maximized;
                        break;
                    case "AttributeFormSizeWidth":
                        int.TryParse(pair.Value, out iVal);
                        AttributeFormSize.Width = iVal;
                        break;
                    case "AttributeFormSizeHeight":
                        int.TryParse(pair.Value, out iVal);
                        AttributeFormSize.Height = iVal;
                        break;
                    case "AttributeFormLocationX":
                        int.TryParse(pair.Value, out iVal);
                        AttributeFormLocation.X = iVal;
                        break;
                    case "AttributeFormLocationY":
                        int.TryParse(pair.Value, out iVal);
                        AttributeFormLocation.Y = iVal;
                        break;
                    case "LORRALORSummaryFormState":
                        LORRALORSummaryFormState = FormWindowState.Normal;
                        if (pair.Value == FormWindowState.Minimized.ToString())
                            LORRALORSummaryFormState = FormWindowState.Minimized;
                        if (pair.Value == FormWindowState.Maximized.ToString())
                            LORRALORSummaryFormState = FormWindowState.Maximized;
                        break;
                    case "LORRALORSummaryFormSizeWidth":
                        int.TryParse(pair.Value, out iVal);
                        LORRALORSummaryFormSize.Width = iVal;
                        break;
                    case "LORRALORSummaryFormSizeHeight":
                        int.TryParse(pair.Value, out iVal);
                        LORRALORSummaryFormSize.Height = iVal;
                        break;
                    case "LORRALORSummaryFormLocationX":
                        int.TryParse(pair.Value, out iVal);
                        LORRALORSummaryFormLocation.X = iVal;
                        break;
                    case "LORRALORSummaryFormLocationY":
                        int.TryParse(pair.Value, out iVal);
                        LORRALORSummaryFormLocation.Y = iVal;
                        break;
                    case "DNTInitialDirectory":
                        DNTInitialDirectory = pair.Value;
                        break;
                    case "LORRALORInitialDirectory":
                        LORRALORInitialDirectory = pair.Value;
                        break;
                    case "CSVInitialDirectory":
                        CSVInitialDirectory = pair.Value;
                        break;
                    // - 並べ替え情報の保存
                    case "SaveAttributeFormSortOrder":
                        bool.TryParse(pair.Value, out bVal);
                        SaveAttributeFormSortOrder = bVal;
                        break;
                    case "AttributeFormSortOrder":
                        SortOrder sOrder = SortOrder.None;
                        CClsSystem.SortOrderTryParse(pair.Value, out sOrder);
                        AttributeFormSortOrder = sOrder;
                        break;
                    case "AttributeFormSortKey":
                        // The default is set first so that a failed Enum.Parse leaves
                        // OriginalOrder. Enum.Parse is case-sensitive and also accepts numeric
                        // text, which it returns even when no member has that value.
                        AttributeFormSortKey = ItemDataCompare.SortKey.OriginalOrder;
                        try
                        {
                            AttributeFormSortKey = (ItemDataCompare.SortKey)Enum.Parse(typeof(ItemDataCompare.SortKey), pair.Value);
                        }
                        catch (Exception)
                        {
                        }
                        break;
                    // - 表示アイテムと表示順序
                    case "SaveAttributeFormDisplayOrder":
                        bool.TryParse(pair.Value, out bVal);
                        SaveAttributeFormDisplayOrder = bVal;
                        break;
                    case "AttributeFormShowItemName":
                        bool.TryParse(pair.Value, out bVal);
                        AttributeFormShowItemName = bVal;
                        break;
                    case "AttributeFormShowOutputValue":
                        bool.TryParse(pair.Value, out bVal);
                        AttributeFormShowOutputValue = bVal;
                        break;
                    case "AttributeFormShowItemRange":
                        bool.TryParse(pair.Value, out bVal);
                        AttributeFormShowItemRange = bVal;
                        break;
                    case "AttributeFormShowItemType":
                        bool.TryParse(pair.Value, out bVal);
                        AttributeFormShowItemType = bVal;
                        break;
                    case "AttributeFormShowItemOption":
                        bool.TryParse(pair.Value, out bVal);
                        AttributeFormShowItemOption = bVal;
                        break;
                    case "AttributeFormShowItemValue":
                        bool.TryParse(pair.Value, out bVal);
                        AttributeFormShowItemValue = bVal;
                        break;
                    case "AttributeFormDisplayIndex":
                        // Each comma-separated entry overwrites the slot at the same position. For
                        // example, "3,1,x" gives 3,1,2,3,4,5,6: the entry that fails to parse
                        // keeps the slot's previous value. Entries beyond the seventh make the
                        // indexer throw into the catch and are dropped, and duplicates are not
                        // checked.
                        string[] sArray = pair.Value.Split(new char[] { ',' });
                        for (int i = 0; i < sArray.Length; i++)
                        {
                            try
                            {
                                if (int.TryParse(sArray[i], out iVal))
                                    AttributeFormDisplayIndex[i] = iVal;
                            }
                            catch (Exception)
                            {
                            }
                        }
                        break;
                    // - 取り込みDNTファイル条件設定
                    case "DNTFileAddDate":
                        bool.TryParse(pair.Value, out bVal);
                        DNTFileAddDate = bVal;
                        break;
                    case "DNTFileAddTime":
                        bool.TryParse(pair.Value, out bVal);
                        DNTFileAddTime = bVal;
                        break;
                }
            }
        }

        // アプリケーション情報の書き込み
        // PutAppInfoToRegistry
        private static void PutAppInfoToRegistry()
        {
            // Registry Viewの取得
            Dictionary<string, string> lstAppInfo = PutAppInfoValue();
            RegistryKey RegKeyView = CClsSysInfo.GetRootKey();
            try
            {
                // Registry keyを生成する
                RegKeyView = RegKeyView.CreateSubKey(RegKey);
                // RegistryKeyを書き込み
                foreach (KeyValuePair<string, string> pair in lstAppInfo)
                {
                    try
                    {
                        // Every value is stored as a registry string, so GetAppInfoFromRegistry
                        // reads it back through the same text parsers the ini file uses.
                        RegKeyView.SetValue(pair.Key, pair.Value, RegistryValueKind.String);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            catch (Exception)
            {	// ignore
            }
        }

        // アプリケーション情報のセット
        private static Dictionary<string, string> PutAppInfoValue()
        {
            // Each key written here has a matching case in SetAppInfoValue. A new setting needs
            // both a write here and a case there, or it will not survive a restart.
            Dictionary<string, string> lstAppInfo = new Dictionary<string, string>();
            try
            {
                // - 位置とサイズ
                lstAppInfo.Add("SaveWindowPos", SaveWindowPos.ToString());
                lstAppInfo.Add("WindowState", WindowState.ToString());
                lstAppInfo.Add("WindowSizeWidth", WindowSize.Width.ToString());
                lstAppInfo.Add("WindowSizeHeight", WindowSize.Height.ToString());
                lstAppInfo.Add("WindowLocationX", WindowLocation.X.ToString());
                lstAppInfo.Add("WindowLocationY", WindowLocation.Y.ToString());
                lstAppInfo.Add("DialogLocationX", DialogLocation.X.ToString());
                lstAppInfo.Add("DialogLocationY", DialogLocation.Y.ToString());
                lstAppInfo.Add("ImageFormState", ImageFormState.ToString());
                lstAppInfo.Add("ImageFormSizeWidth", ImageFormSize.Width.ToString());
                lstAppInfo.Add("ImageFormSizeHeight", ImageFormSize.Height.ToString());
                lstAppInfo.Add("ImageFormLocationX", ImageFormLocation.X.ToString());
                lstAppInfo.Add("ImageFormLocationY", ImageFormLocation.Y.ToString());
                // Written in the current culture, matching the culture-dependent float.TryParse
                // used when it is read back.
                lstAppInfo.Add("ImageFormScale", ImageFormScale.ToString());
                lstAppInfo.Add("AttributeFormState", AttributeFormState.ToString());
                lstAppInfo.Add("AttributeFormSizeWidth", AttributeFormSize.Width.ToString());
                lstAppInfo.Add("AttributeFormSizeHeight", AttributeFormSize.Height.ToString());
                lstAppInfo.Add("AttributeFormLocationX", AttributeFormLocation.X.ToString());
                lstAppInfo.Add("AttributeFormLocationY", AttributeFormLocation.Y.ToString());
                lstAppInfo.Add("LORRALORSummaryFormState", LORRALORSummaryFormState.ToString());
                lstAppInfo.Add("LORRALORSummaryFormSizeWidth", LORRALORSummaryFormSize.Width.ToString());
                lstAppInfo.Add("LORRALORSummaryFormSizeHeight", LORRALORSummaryFormSize.Height.ToString());
                lstAppInfo.Add("LORRALORSummaryFormLocationX", LORRALORSummaryFormLocation.X.ToString());
                lstAppInfo.Add("LORRALORSummaryFormLocationY", LORRALORSummaryFormLocation.Y.ToString());
                lstAppInfo.Add("DNTInitialDirectory", DNTInitialDirectory);
                lstAppInfo.Add("LORRALORInitialDirectory", LORRALORInitialDirectory);
                lstAppInfo.Add("CSVInitialDirectory", CSVInitialDirectory);
                // - 並べ替え情報の保存
                lstAppInfo.Add("SaveAttributeFormSortOrder", SaveAttributeFormSortOrder.ToString());
                lstAppInfo.Add("AttributeFormSortOrder", AttributeFormSortOrder.ToString());
                lstAppInfo.Add("AttributeFormSortKey", AttributeFormSortKey.ToString());
                // - 表示アイテムと表示順序
                lstAppInfo.Add("SaveAttributeFormDisplayOrder", SaveAttributeFormDisplayOrder.ToString());
                lstAppInfo.Add("AttributeFormShowItemName", AttributeFormShowItemName.ToString());
                lstAppInfo.Add("AttributeFormShowOutputValue", AttributeFormShowOutputValue.ToString());
                lstAppInfo.Add("AttributeFormShowItemRange", AttributeFormShowItemRange.ToString());
                lstAppInfo.Add("AttributeFormShowItemType", AttributeFormShowItemType.ToString());
                lstAppInfo.Add("AttributeFormShowItemOption", AttributeFormShowItemOption.ToString());
                lstAppInfo.Add("AttributeFormShowItemValue", AttributeFormShowItemValue.ToString());
                // Joins the slots with commas. For example, 0,1,2,3,4,5,6 becomes "0,1,2,3,4,5,6",
                // the form split apart when read.
                string strValue = string.Empty;
                foreach (int i in AttributeFormDisplayIndex)
                {
                    if (strValue.Length > 0)
                        strValue += ",";
                    strValue += i.ToString();
                }
                lstAppInfo.Add("AttributeFormDisplayIndex", strValue);
                // - 取り込みDNTファイル条件設定
                lstAppInfo.Add("DNTFileAddDate", DNTFileAddDate.ToString());
                lstAppInfo.Add("DNTFileAddTime", DNTFileAddTime.ToString());
            }
            catch (Exception)
            {
            }
            return lstAppInfo;
        }
        //. =================================================
        // 特殊フォルダを置き換える
        // GetRelPath
        private static string GetRelPath(string SourcePath)
        {
            // Through reflection, it reads each public static member of Environment.SpecialFolder
            // (its enum values) and asks for that folder's path. The first folder that SourcePath
            // starts with is swapped for a "($Name)" token. For example, if MyDocuments resolves
            // to D, then D + "\a.txt" becomes "($MyDocuments)\a.txt".
            string RetValue = SourcePath;
            // A null or empty input returns an empty string instead of a token.
            if (string.IsNullOrEmpty(SourcePath))
                return "";

            // Specialフォルダから相対path($MYDOC)を取得する
            Type specialFolders = typeof(Environment.SpecialFolder);
            // SpecialFoldersのメンバを連ねる
            MemberInfo[] members = specialFolders.GetMembers(BindingFlags.Static | BindingFlags.Public);
            Environment.SpecialFolder sp;
            string specialFolder, rootPath;
            foreach (MemberInfo member in members)
            {
                sp = (Environment.SpecialFolder)specialFolders.InvokeMember(member.Name, BindingFlags.GetField, null, specialFolders, null);
                specialFolder = string.Format("(${0})", member.Name);
                rootPath = Environment.GetFolderPath(sp);
                // Folders that do not exist on this machine resolve to "", and an empty prefix
                // would match every path, so these are skipped. Replace changes every occurrence
                // of the folder text, not only the leading one. When folders are nested, the
                // result depends on which member reflection returns first.
                if ((rootPath != "") && (SourcePath.StartsWith(rootPath)))
                {
                    RetValue = SourcePath.Replace(rootPath, specialFolder);
                    break;
                }
            }
            return RetValue;
        }
        // 特殊フォルダを置き換える
        // GetRealPath
        private static string GetRealPath(string SourcePath)
        {
            // The reverse of GetRelPath: a leading "($Name)" token is replaced with that folder's
            // path on this machine. There is no null check here, so a null path throws at
            // StartsWith.
            string RetValue = SourcePath;

            // Specialフォルダから相対path($MYDOC)を取得する
            Type specialFolders = typeof(Environment.SpecialFolder);
            // SpecialFoldersのメンバを連ねる
            MemberInfo[] members = specialFolders.GetMembers(BindingFlags.Static | BindingFlags.Public);
            Environment.SpecialFolder sp;
            string specialFolder, rootPath;
            foreach (MemberInfo member in members)
            {
                sp = (Environment.SpecialFolder)specialFolders.InvokeMember(member.Name, BindingFlags.GetField, null, specialFolders, null);
                specialFolder = string.Format("(${0})", member.Name);
                rootPath = Environment.GetFolderPath(sp);
                // A token whose folder resolves to "" on this machine is not expanded and stays in
                // the returned path as it is.
                if ((rootPath != "") && (SourcePath.StartsWith(specialFolder)))
                {
                    RetValue = SourcePath.Replace(specialFolder, rootPath);
                    break;
                }
            }
            return RetValue;
        }
    }
    #endregion
}
