/*
 * Defines the character conversion codes for handwriting recognition in two forms, a [Flags] set
 * and a numbered list of single choices. It also defines the exit codes that the converter process
 * returns.
 */
using System;

namespace LORRALOR.COMMON
{

    /// <summary>
    /// ハンドライティング認識処理の文字変換コード
    /// </summary>
    [Flags]
    public enum MRCConvertType
    {
        /// <summary>
        /// Every member is its own bit, so members can be combined; for example, Hira | Kana is 6.
        /// </summary>
        Char = 1, Hira = 2, Kana = 4, Roma = 8,
        NumZenkaku = 0x10, NumHankaku = 0x20, NumValue = 0x40
        , All = 0x80, AlphaNumeric = 0x100, NumericHalf = 0x200
        , NumericWide = 0x400, NumericValue = 0x800
        , Url = 0x1000, TelNumber = 0x2000
        , Kanji = 0x4000, Hiragana = 0x8000, Katakana = 0x10000
        , Romaji = 0x20000
    };

    /// <summary>
    /// IFH処理の終了コード
    /// </summary>
    public enum ExitCodes
    {
        /// <summary>
        /// Program exits with EXECUTABLE when another instance is running, and uses the silent
        /// conversion's result as the process exit code.
        /// </summary>
        CONVERT_SUCCESS = 0,
        INVALID_HCCFILEPATH = 1,
        INVALID_DNTFILEPATH = 2,
        INVALID_OUTFILEPATH = 3,
        INVALID_HCCFILE = 11,
        INVALID_DNTFILE = 12,
        CSVFILE_ERROR = 21,
        XMLFILE_ERROR = 22,
        EXECUTABLE = 31,
    }

    /// <summary>
    /// ハンドライティング認識処理の文字変換コード
    /// </summary>
    public enum RCGConvertType
    {
        /// <summary>
        /// These are plain sequential values for single selection, not bits, so they cannot be
        /// combined like MRCConvertType.
        /// </summary>
        Char = 0,//	文字コード
        Hira = 1,//	ひらがな	
        Kana = 2,//	カタカナ
        Roma = 3,//	ローマ字	
        NumZenkaku = 4,//	全角数値	
        NumHankaku = 5,//	半角数値	
        NumValue = 6,//	数値判定
    };
}
