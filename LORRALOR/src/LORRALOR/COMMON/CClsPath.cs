using System;
using System.IO;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// パス情報
    /// </summary>
    public static class CClsPath
    {
        /// <summary>
        /// 実行ファイルのフォルダ
        /// </summary>
        public static string ExePath;

        /// <summary>
        /// システム設定ファイル(CALLAVIA.ini)のフォルダ
        /// </summary>
        public static string SysPath;

        /// <summary>
        /// データの既定の出力先フォルダ
        /// </summary>
        public static string DataPath;

        /// <summary>
        /// 各種パスを取得する
        /// </summary>
        public static void GetPath()
        {
            ExePath = AppDomain.CurrentDomain.BaseDirectory;
            SysPath = ExePath;
            DataPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
        }
    }
}
