/*
 * Holds the geometry and text of one form item, a comparer that orders items by a chosen key and
 * direction, a panel that can keep its scroll position when a child gains focus, and a parser for
 * command-line arguments. LORRALORItemData stores position and size in the Location and Size
 * fields and exposes them through Left, Top, Width and Height. Those members are all XmlIgnore, so
 * for XML serialization the geometry travels only as the "x1,y1,x2,y2" string of ItemRange.
 * ItemDataCompare reads the same properties and strings, and turns item types into text through
 * CClsSystem.ItemType_ToString. Arguments.ParseArgument resets its fields and sorts each argument
 * into an option or a path by its extension. In silent mode it then checks the main file, the DNT
 * files and the output paths in that order, and stores the first failing exit code.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Xml.Serialization;

namespace LORRALOR.COMMON
{
    #region ItemData --------------------------------------------------------------------------------

    /// <summary>
    /// アイテム情報
    /// </summary>
    [Serializable]
    public class LORRALORItemData
    {

        /// <summary>
        /// 座標
        /// </summary>
        [XmlIgnore]
        public PointF Location;
        /// <summary>
        /// サイズ
        /// </summary>
        [XmlIgnore]
        public SizeF Size;

        /// <summary>
        /// アイテム名
        /// </summary>
        public string ItemName;
        /// <summary>
        /// アイテムタイプ
        /// </summary>
        public CEnmItemType ItemType;
        /// <summary>
        /// アイテムオプション
        /// </summary>
        public string ItemOption;
        /// <summary>
        /// アイテム値
        /// </summary>
        public string ItemValue;
        /// <summary>
        /// 出力値
        /// </summary>
        public string OutputValue;

        /// <summary>
        /// 左端
        /// </summary>
        [XmlIgnore]
        public float Left
        {

            set
            {

                // Location is a field rather than a property, so assigning its X component updates
                // the stored struct directly; Top, Width and Height work the same way on their
                // components.
                Location.X = value;

            }

            get
            {

                return Location.X;

            }

        }

        /// <summary>
        /// 上端
        /// </summary>
        [XmlIgnore]
        public float Top
        {

            set
            {

                Location.Y = value;

            }

            get
            {

                return Location.Y;

            }

        }

        /// <summary>
        /// 横幅
        /// </summary>
        [XmlIgnore]
        public float Width
        {

            set
            {

                Size.Width = value;

            }

            get
            {

                return Size.Width;

            }

        }

        /// <summary>
        /// 縦幅
        /// </summary>
        [XmlIgnore]
        public float Height
        {

            set
            {

                Size.Height = value;

            }

            get
            {

                return Size.Height;

            }

        }

        /// <summary>
        /// 印刷可
        /// </summary>
        public bool Printable = true;

        /// <summary>
        /// アイテム範囲
        /// </summary>
        public string ItemRange
        {

            get
            {

                // Builds "left,top,right,bottom", with right and bottom taken as Left + Width and
                // Top + Height, each passed through CClsSystem.FormatItemRange. For example, Left
                // 10, Top 20, Width 30 and Height 5 give the values 10, 20, 40 and 25.
                return String.Format("{0},{1},{2},{3}"
                                    , CClsSystem.FormatItemRange(Left)
                                    , CClsSystem.FormatItemRange(Top)
                                    , CClsSystem.FormatItemRange(Left + Width)
                                    , CClsSystem.FormatItemRange(Top + Height)
                                    );

            }

            set
            {

                // A null value throws here. Fields after the fourth are ignored by the switch.
                // Missing fields stay 0, and so do fields that fail to parse, because
                // float.TryParse writes 0 on failure; an empty string therefore yields a
                // zero-sized item at the origin.
                string[] SP = value.Split(new char[] { ',' });
                float X1 = 0, Y1 = 0, X2 = 0, Y2 = 0;

                for (int Ctr = 0; Ctr < SP.Length; Ctr++)
                {
                    switch (Ctr)
                    {
                        case 0:
                            float.TryParse(SP[Ctr], out X1);
                            break;

                        case 1:
                            float.TryParse(SP[Ctr], out Y1);
                            break;

                        case 2:
                            float.TryParse(SP[Ctr], out X2);
                            break;

                        case 3:
                            float.TryParse(SP[Ctr], out Y2);
                            break;
                    }
                }

                // The corners may arrive in either order; swapping makes X1 and Y1 the smaller
                // values so Width and Height are never negative. For example, "50,10,20,30"
                // becomes Left 20, Top 10, Width 30, Height 20.
                if (X2 < X1)
                {
                    float TMP;
                    TMP = X2;
                    X2 = X1;
                    X1 = TMP;
                }
                if (Y2 < Y1)
                {
                    float TMP;
                    TMP = Y2;
                    Y2 = Y1;
                    Y1 = TMP;
                }

                // Writing through the properties updates Location and Size, so the getter returns
                // the normalised corners rather than the string as given.
                Left = X1;
                Top = Y1;
                Width = X2 - X1;
                Height = Y2 - Y1;

            }

        }

        /// <summary>
        /// 元の順番番号
        /// </summary>
        [XmlIgnore]
        public int OriginalOrder;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public LORRALORItemData()
        {

            //アイテム初期値
            ItemType = CEnmItemType.String;
            // ItemName is not set here and stays null, unlike the other strings, which start
            // empty.
            Location = new PointF(0, 0);
            Size = new SizeF(0, 0);
            ItemOption = "";
            ItemValue = "";
            OutputValue = "";
            Printable = true;
            OriginalOrder = 0;

        }

        /// <summary>
        /// コピーコンストラクタ
        /// </summary>
        /// <param name="source">元データ</param>
        public LORRALORItemData(LORRALORItemData source)
        {

            //データのコピー
            this.ItemName = source.ItemName;
            this.ItemType = source.ItemType;
            // PointF and SizeF are value types, so the copy's geometry is independent of the
            // source; a null source throws.
            this.Location = new PointF(source.Location.X, source.Location.Y);
            this.Size = new SizeF(source.Size);
            this.ItemOption = source.ItemOption;
            this.ItemValue = source.ItemValue;
            this.OutputValue = source.OutputValue;
            this.Printable = source.Printable;
            this.OriginalOrder = source.OriginalOrder;

        }

        /// <summary>
        /// 同一オブジェクトかどうか
        /// </summary>
        /// <param name="obj">比較元項目</param>
        /// <returns>True：同一オブジェクト，False:異なるオブジェクト</returns>
        public bool Equals(LORRALORItemData obj)
        {

            // Compares every field except ItemName, and compares Location and Size exactly with no
            // tolerance. Because the parameter type is LORRALORItemData rather than object, this
            // is an overload of Equals and is chosen only where the argument's static type is
            // LORRALORItemData; a null argument throws.
            return this.ItemType == obj.ItemType
                   && this.Location == obj.Location
                   && this.Size == obj.Size
                   && this.ItemOption == obj.ItemOption
                   && this.ItemValue == obj.ItemValue
                   && this.OutputValue == obj.OutputValue
                   && this.Printable == obj.Printable
                   && this.OriginalOrder == obj.OriginalOrder;

        }

    }

    /// <summary>
    /// ItemDatasを比較するクラス
    /// <para>並べ替えで使用</para>
    /// </summary>
    public class ItemDataCompare : System.Collections.Generic.IComparer<LORRALORItemData>
    {

        /// <summary>
        /// キー
        /// </summary>
        public enum SortKey
        {

            /// <summary>
            /// アイテム名
            /// </summary>
            ItemName
            ,
            /// <summary>
            /// アイテム範囲
            /// </summary>
            ItemRange
            ,
            /// <summary>
            /// アイテムタイプ
            /// </summary>
            ItemType
            ,
            /// <summary>
            /// アイテムオプション
            /// </summary>
            ItemOption
            ,
            /// <summary>
            /// アイテム値
            /// </summary>
            ItemValue
            ,
            /// <summary>
            /// 出力値
            /// </summary>
            OutputValue
            ,
            /// <summary>
            /// 順番
            /// </summary>
            OriginalOrder

        }

        /// <summary>
        /// 昇降順序
        /// </summary>
        public SortOrder Order;

        /// <summary>
        /// キー
        /// </summary>
        public SortKey Key;

        /// <summary>
        /// 2つのアイテムの比較
        /// </summary>
        /// <param name="x">X</param>
        /// <param name="y">Y</param>
        /// <returns></returns>
        public int Compare(LORRALORItemData x, LORRALORItemData y)
        {

            // Compare returns negative, zero or positive like any IComparer. For a descending
            // order, x and y are swapped up front, so each key's ascending comparison is reversed
            // without negating results.
            int Ret = 0;

            LORRALORItemData X, Y;
            if (this.Order == SortOrder.Ascending)
            {
                X = x;
                Y = y;
            }
            else
            {
                X = y;
                Y = x;
            }

            switch (this.Key)
            {
                case SortKey.ItemName:
                    // String.Compare is culture-sensitive here and orders null before any non-null
                    // string, so items without a name sort first in ascending order.
                    Ret = String.Compare(X.ItemName, Y.ItemName);
                    break;
                case SortKey.ItemRange:
                    // V and H are Y minus X, so a positive value means X lies above or to the left
                    // and sorts first. Tops that differ by no more than SortTolerance count as one
                    // row, and only then does Left decide. Example with SortTolerance 2: Tops 10
                    // and 11 give V = 1, a tie; Lefts 50 for X and 30 for Y give H = -20, so Ret =
                    // 1 and X sorts after Y.
                    float V = (Y.Top - X.Top), H = (Y.Left - X.Left);
                    //Y座標
                    if (V > CClsSysInfo.SortTolerance) {
                        Ret = -1;
                    } else if (V < -CClsSysInfo.SortTolerance) {
                        Ret = 1;
                    } else {
                        Ret = 0;
                    }
                    //X座標
                    if (Ret == 0) {
                        if (H > CClsSysInfo.SortTolerance) {
                            Ret = -1;
                        } else if (H < -CClsSysInfo.SortTolerance) {
                            Ret = 1;
                        } else {
                            Ret = 0;
                        }
                    }
                    break;
                case SortKey.ItemType:
                    // Types are ordered by the text ItemType_ToString returns, not by the enum's
                    // numeric values.
                    Ret = String.Compare(CClsSystem.ItemType_ToString(X.ItemType), CClsSystem.ItemType_ToString(Y.ItemType));
                    break;
                case SortKey.ItemOption:
                    // The option key sorts by type text first, so options are compared only
                    // between items of the same type.
                    Ret = String.Compare(CClsSystem.ItemType_ToString(X.ItemType), CClsSystem.ItemType_ToString(Y.ItemType));
                    if (Ret == 0)
                    {
                        Ret = String.Compare(X.ItemOption, Y.ItemOption);
                    }
                    break;
                case SortKey.ItemValue:
                    Ret = String.Compare(X.ItemValue, Y.ItemValue);
                    break;
                case SortKey.OutputValue:
                    Ret = String.Compare(X.OutputValue, Y.OutputValue);
                    break;
                case SortKey.OriginalOrder:
                    // Comparing instead of subtracting keeps the sign right even for orders far
                    // apart, such as int.MinValue against int.MaxValue.
                    if (X.OriginalOrder < Y.OriginalOrder)
                    {
                        Ret = -1;
                    }
                    else if(X.OriginalOrder > Y.OriginalOrder)
                    {
                        Ret = 1;
                    }
                    else
                    {
                        Ret = 0;
                    }
                    break;
            }

            return Ret;

        }

    }

    #endregion --------------------------------------------------------------------------------------

    /// <summary>
    /// パネル
    /// <para>縦・横スクロールが可能で，かつ，フォーカスされても画面が戻らないパネル</para>
    /// </summary>
    public class CustomPanel : System.Windows.Forms.Panel
    {

        /// <summary>
        /// Defaults to false, so a new panel keeps its scroll position when a child gains focus
        /// until the property is set to true.
        /// </summary>
        private bool m_bAutoScrollControlIntoView;

        /// <summary>
        /// 下層パネルがフォーカスを得た際に画面サイズ調整を行うかどうか
        /// </summary>
        public bool AutoScrollControlIntoView
        {

            set
            {
                m_bAutoScrollControlIntoView = value;
            }

            get
            {
                return (m_bAutoScrollControlIntoView);
            }

        }

        /// <summary>
        /// コントロールへのスクロール位置
        /// </summary>
        protected override Point ScrollToControl(System.Windows.Forms.Control activeControl)
        {

            if (AutoScrollControlIntoView)
            {

                return base.ScrollToControl(activeControl);

            }
            else
            {

                // ScrollToControl returns the AutoScrollPosition to apply, which is the negative
                // of the scroll bar values. Returning the current position keeps the view still: a
                // panel scrolled 120 pixels down returns (0, -120), so focusing a child does not
                // make it jump.
                return new Point(-this.HorizontalScroll.Value, -this.VerticalScroll.Value);

            }

        }

    }

    /// <summary>
    /// Holds the settings parsed from the converter's command line; everything is read-only from
    /// outside except ExitCode, which the caller may overwrite.
    /// </summary>
    public class Arguments
    {

        /// <summary>
        /// 終了コード
        /// </summary>
        private ExitCodes mExitCode;

        /// <summary>
        /// HCCファイルへのパス
        /// </summary>
        private string mLORRALORFilePath = String.Empty;

        /// <summary>
        /// DNTファイルへのパス
        /// </summary>
        private List<string> mDNTFilePaths = new List<string>();

        /// <summary>
        /// 出力するCSVファイルへのパス
        /// </summary>
        private string mCsvFilePath = String.Empty;

        /// <summary>
        /// 出力するXMLファイルへのパス
        /// </summary>
        private string mXmlFilePath = String.Empty;

        /// <summary>
        /// サイレントモードか
        /// </summary>
        private bool mSilent;

        /// <summary>
        /// X軸方向の座標補正値
        /// </summary>
        private float mOffsetX;

        /// <summary>
        /// Y軸方向の座標補正値
        /// </summary>
        private float mOffsetY;

        /// <summary>
        /// getLORRALORFilePath
        /// </summary>
        public string LORRALORFilePath
        {
            get { return mLORRALORFilePath; }
        }

        /// <summary>
        /// getDNTFilePaths
        /// </summary>
        public string[] DNTFilePaths
        {
            // ToArray returns a new array on each read, so callers cannot change the internal
            // list.
            get { return mDNTFilePaths.ToArray(); }
        }

        /// <summary>
        /// getCSVFilePath
        /// </summary>
        public string CSVFilePath
        {
            get { return mCsvFilePath; }
        }

        public string XMLFilePath
        {
            get { return mXmlFilePath; }
        }

        public bool Silent
        {
            get { return mSilent; }
        }

        public float OffsetX
        {
            get { return mOffsetX; }
        }

        public float OffsetY
        {
            get { return mOffsetY; }
        }

        public ExitCodes ExitCode
        {
            set { mExitCode = value; }
            get { return mExitCode; }
        }

        /// <summary>
        /// 変換用コンソールアプリの引数のチェックを行う
        /// </summary>
        /// <param name="args">コマンドライン引数</param>
        /// <returns>終了コード</returns>
        public int ParseArgument(string[] args)
        {

            // Resetting first means a second call starts from defaults instead of keeping options
            // or paths from an earlier call.
            mLORRALORFilePath = String.Empty;
            mDNTFilePaths.Clear();
            mCsvFilePath = String.Empty;
            mXmlFilePath = String.Empty;
            mSilent = false;
            mOffsetX = 0.0F;
            mOffsetY = 0.0F;

            foreach (string aArg in args)
            {

                // Options may start with "-" or "/" and are matched without regard to case. A bare
                // "-" or "/" is ignored. An argument with a second "/" is a Unix absolute path.
                if (aArg.StartsWith("-") || (aArg.StartsWith("/") && aArg.IndexOf('/', 1) < 0))
                {

                    // A lone "-" or "/" has nothing after the prefix and is skipped.
                    if (aArg.Length > 1)
                    {

                        // Dropping the prefix and upper-casing lets "-silent", "/SILENT", "-x5"
                        // and "/X5" all match the same tests.
                        String s1Up = aArg.Substring(1).ToUpper();
                        if (s1Up == "SILENT")
                        {
                            mSilent = true;
                        }

                        // "-X12.5" sets OffsetX to 12.5 and "-X-5" sets it to -5. A value outside
                        // -297 to 297 is stored as 0. A bare "-X" or an unparsable number leaves
                        // the offset as it was, and a later X option replaces an earlier one.
                        if (s1Up.StartsWith("X"))
                        {
                            float Val = 0.0F;
                            if (s1Up.Length > 1 && float.TryParse(s1Up.Substring(1), out Val))
                            {
                                if (Val < -297f || 297f < Val)
                                {
                                    Val = 0.0F;
                                }
                                mOffsetX = Val;
                            }
                        }

                        if (s1Up.StartsWith("Y"))
                        {
                            float Val = 0.0F;
                            if (s1Up.Length > 1 && float.TryParse(s1Up.Substring(1), out Val))
                            {
                                if (Val < -297f || 297f < Val)
                                {
                                    Val = 0.0F;
                                }
                                mOffsetY = Val;
                            }
                        }

                    }

                }
                else
                {

                    // Any exception while reading the extension skips only that argument, so one
                    // malformed path does not stop parsing.
                    try
                    {

                        // The extension is upper-cased, so ".dnt" and ".DNT" both match. A later
                        // LORRALOR, CSV or XML path replaces an earlier one, DNT paths accumulate
                        // with exact duplicates dropped, and other extensions are ignored.
                        String ext = Path.GetExtension(aArg).ToUpper();
                        switch (ext)
                        {
                            case ".LORRALOR":
                                mLORRALORFilePath = aArg;
                                break;
                            case ".DNT":
                                if (!mDNTFilePaths.Contains(aArg))
                                {
                                    mDNTFilePaths.Add(aArg);
                                }
                                break;
                            case ".CSV":
                                mCsvFilePath = aArg;
                                break;
                            case ".XML":
                                mXmlFilePath = aArg;
                                break;
                            default:
                                break;
                        }

                    }
                    catch (Exception)
                    {
                    }

                }

            }

            // Outside silent mode no path is checked and the result is always CONVERT_SUCCESS.
            ExitCodes aCode = ExitCodes.CONVERT_SUCCESS;

            if (mSilent)
            {

                // The checks run in sequence and each runs only if the one before succeeded, so
                // the code reports the first failure: main file, then DNT files, then output path.
                aCode = ExitCodes.INVALID_HCCFILEPATH;
                try
                {
                    if (!String.IsNullOrEmpty(mLORRALORFilePath) && File.Exists(mLORRALORFilePath))
                    {
                        aCode = ExitCodes.CONVERT_SUCCESS;
                    }
                }
                catch (Exception)
                {
                }

                if (aCode == ExitCodes.CONVERT_SUCCESS)
                {
                    // With no DNT paths the code stays INVALID_DNTFILEPATH. Otherwise the loop
                    // stops at the first DNT path that does not exist.
                    aCode = ExitCodes.INVALID_DNTFILEPATH;
                    if (mDNTFilePaths.Count > 0)
                    {
                        foreach (String dnt in mDNTFilePaths)
                        {
                            try
                            {
                                aCode = ExitCodes.INVALID_DNTFILEPATH;
                                if (!String.IsNullOrEmpty(dnt) && File.Exists(dnt))
                                {
                                    aCode = ExitCodes.CONVERT_SUCCESS;
                                }
                                if (aCode != ExitCodes.CONVERT_SUCCESS)
                                {
                                    break;
                                }
                            }
                            catch (Exception)
                            {
                            }
                        }
                    }
                }

                if (aCode == ExitCodes.CONVERT_SUCCESS)
                {
                    aCode = ExitCodes.INVALID_OUTFILEPATH;
                    try
                    {
                        // Silent mode needs at least one output path; when both a CSV and an XML
                        // path are given, the CSV path is cleared so only the XML path remains.
                        if (!String.IsNullOrEmpty(mCsvFilePath) || !String.IsNullOrEmpty(mXmlFilePath))
                        {
                            aCode = ExitCodes.CONVERT_SUCCESS;
                        }
                        if(!String.IsNullOrEmpty(mCsvFilePath) && !String.IsNullOrEmpty(mXmlFilePath))
                        {
                            mCsvFilePath = String.Empty;
                        }
                    }
                    catch (Exception)
                    {
                    }
                }

            }

            // Stored for the ExitCode property as well as returned, so callers can read the result
            // later or overwrite it.
            mExitCode = aCode;

            return (int)aCode;

        }

    }

}
