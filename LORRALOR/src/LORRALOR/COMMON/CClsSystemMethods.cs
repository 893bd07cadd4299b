/*
 * Shared helpers for forms, paths and units. Control captions and tooltips are set from the
 * caption table, keyed by each control's Tag. Other helpers convert between millimetres, inches
 * and 96-dpi screen dots, and turn paths relative to RootPath into absolute paths and back. Enum
 * members such as CEnmItemType are mapped to and from their captions. While RootPath is empty,
 * both path helpers return the path unchanged.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// 画面・パス・単位の共通処理
    /// </summary>
    public static class CClsSystem
    {
        /// <summary>
        /// 相対パスの基準フォルダ(開いている.Lorralorファイルのフォルダ)
        /// </summary>
        public static string RootPath = "";

        /// <summary>
        /// Tagのキャプションを表示文字列に、Tag+"ToolTip"のキャプションをツールチップに設定する
        /// <para>Child controls get theirs too. Input controls keep their text, and a Tag without a
        /// caption keeps the designer text.</para>
        /// </summary>
        public static void SetCaption(Control Ctl, ToolTip Tip)
        {
            // A Tag that is not a string becomes null here, and only a non-empty caption replaces
            // the control's text.
            string Caption = CClsCaption.GetCaption(Ctl.Tag as string);
            // TextBoxBase and ListControl (text, combo and list boxes) are skipped, so their text
            // keeps what the user entered or selected.
            if (Caption != "" && !(Ctl is TextBoxBase) && !(Ctl is ListControl))
            {
                Ctl.Text = Caption;
            }
            if (Ctl.Tag is string)
            {
                SetToolTipString(Tip, Ctl);
            }
            // Recurses through the whole control tree, so one call on a form reaches every nested
            // control.
            foreach (Control Child in Ctl.Controls)
            {
                SetCaption(Child, Tip);
            }
        }

        /// <summary>
        /// Tagのキャプションを表示文字列に、Tag+"ToolTip"のキャプションをツールチップに設定する
        /// </summary>
        public static void SetCaption(ToolStripItem Item, ToolTip Tip)
        {
            string Caption = CClsCaption.GetCaption(Item.Tag as string);
            if (Caption != "")
            {
                Item.Text = Caption;
            }
            if (Item.Tag is string)
            {
                // The tooltip key is the Tag plus "ToolTip", e.g. Tag "Open" looks up
                // "OpenToolTip".
                Item.ToolTipText = CClsCaption.GetCaption(Item.Tag + "ToolTip");
            }
        }

        /// <summary>
        /// Tag+"ToolTip"のキャプションをツールチップに設定する
        /// </summary>
        public static void SetToolTipString(ToolTip Tip, Control Ctl)
        {
            Tip.SetToolTip(Ctl, CClsCaption.GetCaption(Ctl.Tag + "ToolTip"));
        }

        public static float Milli2Inch(float Milli)
        {
            // 25.4 mm per inch, e.g. 50.8 mm gives 2 inches.
            return Milli / 25.4f;
        }

        public static float Inch2Milli(float Inch)
        {
            return Inch * 25.4f;
        }

        /// <summary>
        /// ミリメートルを画面のドット(96dpi)に換算する
        /// </summary>
        public static float Milli2Dot(float Milli)
        {
            // For example, 25.4 mm is 1 inch, which is 96 dots.
            return Milli2Inch(Milli) * 96f;
        }

        /// <summary>
        /// アイテム範囲の数値(mm)の文字列
        /// </summary>
        public static string FormatItemRange(float Value)
        {
            // Up to two decimals with trailing zeros dropped: 12.5 gives "12.5", 3.456 gives
            // "3.46" and 7 gives "7". The current culture's decimal separator is used.
            return Value.ToString("0.##");
        }

        /// <summary>
        /// RootPathからの相対パスを絶対パスにする
        /// </summary>
        public static string GetRealPath(string FilePath)
        {
            // An empty path, an empty RootPath or an already absolute path is returned as is.
            if (string.IsNullOrEmpty(FilePath) || string.IsNullOrEmpty(RootPath) || Path.IsPathRooted(FilePath))
            {
                return FilePath;
            }
            // GetFullPath resolves "..", e.g. root C:\Forms with "..\Data\a.DNT" gives
            // C:\Data\a.DNT.
            return Path.GetFullPath(Path.Combine(RootPath, FilePath));
        }

        /// <summary>
        /// 絶対パスをRootPathからの相対パスにする
        /// </summary>
        public static string GetRelativePath(string FilePath)
        {
            if (string.IsNullOrEmpty(FilePath) || string.IsNullOrEmpty(RootPath) || !Path.IsPathRooted(FilePath))
            {
                return FilePath;
            }
            // A trailing separator is forced so the Uri treats RootPath as a folder; without it,
            // MakeRelativeUri would resolve against the folder's parent.
            Uri Root = new Uri(Path.GetFullPath(RootPath).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar);
            // MakeRelativeUri escapes characters such as spaces as %20, so the result is
            // unescaped.
            string Relative = Uri.UnescapeDataString(Root.MakeRelativeUri(new Uri(Path.GetFullPath(FilePath))).ToString());
            // URIs separate with '/', which is turned back into the Windows separator.
            return Relative.Replace('/', Path.DirectorySeparatorChar);
        }

        /// <summary>
        /// アイテムタイプの表示文字列
        /// </summary>
        public static string ItemType_ToString(CEnmItemType ItemType)
        {
            return CClsCaption.GetCaption("ItemType_" + ItemType.ToString());
        }

        /// <summary>
        /// 表示文字列からアイテムタイプを得る(不明ならUnknown)
        /// </summary>
        public static bool ItemType_TryParse(string Caption, out CEnmItemType ItemType)
        {
            // Compares captions in the current caption language, so a caption saved under another
            // language does not match.
            foreach (CEnmItemType Value in Enum.GetValues(typeof(CEnmItemType)))
            {
                if (ItemType_ToString(Value) == Caption)
                {
                    ItemType = Value;
                    return true;
                }
            }
            ItemType = CEnmItemType.Unknown;
            return false;
        }

        public static CEnmItemType ItemType_Parse(string Caption)
        {
            CEnmItemType ItemType;
            ItemType_TryParse(Caption, out ItemType);
            return ItemType;
        }

        /// <summary>
        /// 列挙型の各メンバーのキャプション(Prefix+メンバー名)をリストに設定する
        /// </summary>
        public static void SetListItems(Type EnumType, ComboBox List, string Prefix)
        {
            // Clears the list first. Members with no caption, or whose caption is already listed,
            // are skipped, so aliases that share a caption add one entry.
            List.Items.Clear();
            foreach (string Name in Enum.GetNames(EnumType))
            {
                string Caption = CClsCaption.GetCaption(Prefix + Name);
                if (Caption != "" && !List.Items.Contains(Caption))
                {
                    List.Items.Add(Caption);
                }
            }
        }

        public static bool SortOrderTryParse(string Value, out SortOrder Order)
        {
            // Enum.TryParse is case-sensitive here and also accepts numeric strings such as "1".
            return Enum.TryParse(Value, out Order);
        }
    }
}
