/*
 * Keeps the program's settings as public static fields with built-in defaults, and moves them to
 * and from string values in the current user's registry. GetSysInfo and PutSysInfo both find the
 * settings by reflection, using each public static field's name as the registry value name. A new
 * public static field is therefore saved and loaded with no other change. Values are written and
 * parsed as invariant-culture strings, so a float such as 5.5 keeps its decimal point under any
 * locale. Both methods swallow every exception, so a failed load or save leaves the program
 * running on whatever values the fields hold.
 */
using Microsoft.Win32;
using System;
using System.Globalization;
using System.Reflection;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// システム情報
    /// <para>The defaults below apply until GetSysInfo finds a value of the same name under
    /// SOFTWARE\LORRALOR2 of the root key; PutSysInfo writes every value back there.</para>
    /// </summary>
    public static class CClsSysInfo
    {
        /// <summary>
        /// Private, so the reflection in Fields() leaves it out; only public static fields are
        /// stored.
        /// </summary>
        private static string RegKey = @"SOFTWARE\LORRALOR2";

        // 表示言語(キャプションファイル Caption.<Language>.txt)
        public static string Language = "ja";
        // ファイル拡張子
        public static string LORRALORFileExt = ".Lorralor";
        public static string DNTFileExt = ".DNT";
        public static string CSVFileExt = ".csv";
        // 一度に読み込むDNTファイルの最大数
        public static int DNTFileMaxCount = 100;
        // ページ移動ボタンを表示するページ数
        public static int ShowPageButtonCount = 2;
        // 補正値の既定値(mm)
        public static float A4MarginLeft = 0f;
        public static float A4MarginTop = 0f;
        public static float A5MarginLeft = 0f;
        public static float A5MarginTop = 0f;
        // A5用紙の高さ(mm)
        public static float A5Height = 210f;
        // 範囲での並べ替えで同じ行とみなす差(mm)
        public static float SortTolerance = 5f;
        public static bool DebugMode = false;
        public static bool ShowBeforeItemData = false;
        // 認識に使ったストロークを以降のアイテムで使わない
        public static bool UseFastLogic = false;
        public static bool UseLORRALORSummary = true;
        public static bool UsePageSummary = true;
        // 保存フォルダ名
        public static string DNTSavedFolderName = "DNT";
        public static string ResultSavedFolderName = "Result";
        public static string CSVSavedFolderName = "CSV";
        public static string ImageSavedFolderName = "Image";
        // CSV見出し
        public static string TimestampCaption = "変換日時";
        public static string DNTFileCaption = "帳票ファイル名";

        /// <summary>
        /// 設定を保存するレジストリのルート
        /// </summary>
        public static RegistryKey GetRootKey()
        {
            // HKEY_CURRENT_USER, so each Windows user keeps separate settings.
            return Registry.CurrentUser;
        }

        /// <summary>
        /// システム情報を取得する
        /// </summary>
        public static void GetSysInfo()
        {
            // An error opening the key, such as denied access, is swallowed, and the fields keep
            // their current values.
            try
            {
                using (RegistryKey Key = GetRootKey().OpenSubKey(RegKey))
                {
                    // When the key does not exist, every field keeps its default.
                    if (Key == null)
                    {
                        return;
                    }
                    foreach (FieldInfo Field in Fields())
                    {
                        object Value = Key.GetValue(Field.Name);
                        // A value missing from the key leaves just that one field at its default.
                        if (Value != null)
                        {
                            try
                            {
                                // A failed conversion, such as the text "abc" for an int field, is
                                // ignored for that field only, so the remaining settings still
                                // load.
                                Field.SetValue(null, Convert.ChangeType(Value.ToString(), Field.FieldType, CultureInfo.InvariantCulture));
                            }
                            catch (Exception)
                            {
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// システム情報を書き込む
        /// </summary>
        public static void PutSysInfo()
        {
            try
            {
                using (RegistryKey Key = GetRootKey().CreateSubKey(RegKey))
                {
                    foreach (FieldInfo Field in Fields())
                    {
                        // Bools are written as "True" or "False", which ChangeType parses back
                        // when loading.
                        Key.SetValue(Field.Name, Convert.ToString(Field.GetValue(null), CultureInfo.InvariantCulture), RegistryValueKind.String);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        private static FieldInfo[] Fields()
        {
            return typeof(CClsSysInfo).GetFields(BindingFlags.Public | BindingFlags.Static);
        }
    }
}
