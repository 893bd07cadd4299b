/*
 * Turns handwritten strokes into text through the static MultiRecog recogniser, whose state is
 * shared across calls. HandRecog sets the allowed character classes via SetFilter, clears old
 * input, feeds every point relative to the strokes' combined bounding box, recognises, then clears
 * again. For the numeric, phone and URL types it finally shifts ASCII-range characters between
 * half and full width with ToWidth.
 */
using System;
using System.Drawing;
using System.Text;
using LORRALOR.COMMON.DNT;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// 手書き文字認識
    /// <para>Sets the recogniser's character classes from the convert type, hands it the strokes
    /// of one item and returns the recognised text.</para>
    /// </summary>
    public class CClsMultiRecog : IDisposable
    {
        // 数値・電話番号で認識する文字
        private const string NUMERIC_VALUE_CODE = "0123456789.-";
        private const string TEL_NUMBER_CODE = "0123456789-()";

        /// <summary>
        /// ストロークを認識して文字列にする
        /// </summary>
        public string HandRecog(CClsDNTStrokes[] Strokes, MRCConvertType ConvertType)
        {
            SetFilter(ConvertType);
            MultiRecog.HandsCharacterClear();

            // Rectangle.Empty marks "no box yet", so the first stroke's range is taken as is and
            // later ones are unioned; e.g. (10,10,5,5) and (20,0,5,5) give (10,0,15,15).
            Rectangle Range = Rectangle.Empty;
            foreach (CClsDNTStrokes Stroke in Strokes)
            {
                Range = (Range == Rectangle.Empty) ? Stroke.Range : Rectangle.Union(Range, Stroke.Range);
            }
            // The +1 keeps a point lying on the right or bottom edge, at offset Width or Height,
            // inside the resolution; with no strokes this is 1 by 1.
            MultiRecog.HandsCharacterSetResolution(Range.Width + 1, Range.Height + 1);
            foreach (CClsDNTStrokes Stroke in Strokes)
            {
                foreach (PEN_EACH_STORKE_DATA p in Stroke.PointPos)
                {
                    MultiRecog.HandsCharacterAddPoint(p.x - Range.X, p.y - Range.Y);
                }
                // Each stroke's points are closed off as one separate stroke before the next
                // stroke's points are added.
                MultiRecog.HandsCharacterAddStroke();
            }
            string Text = MultiRecog.HandsCharacterRecognize();
            // Clearing after recognising leaves the shared recogniser empty for the next call.
            MultiRecog.HandsCharacterClear();

            // NumericWide is checked first, so it wins when it is combined with a half-width flag.
            if ((ConvertType & MRCConvertType.NumericWide) == MRCConvertType.NumericWide)
            {
                return ToWidth(Text, true);
            }
            if ((ConvertType & (MRCConvertType.NumericHalf | MRCConvertType.NumericValue | MRCConvertType.TelNumber | MRCConvertType.Url)) != 0)
            {
                return ToWidth(Text, false);
            }
            return Text;
        }

        /// <summary>
        /// 変換タイプから認識する文字の種類を設定する
        /// </summary>
        private void SetFilter(MRCConvertType t)
        {
            // All switches on every class regardless of the other bits.
            bool All = (t & MRCConvertType.All) != 0;
            bool Alphabet = (t & (MRCConvertType.Romaji | MRCConvertType.AlphaNumeric | MRCConvertType.Url)) != 0;
            bool Numeric = (t & (MRCConvertType.NumericHalf | MRCConvertType.NumericWide | MRCConvertType.AlphaNumeric | MRCConvertType.Url)) != 0;
            MultiRecog.HandsCharacterSetHiragana(All || (t & MRCConvertType.Hiragana) != 0);
            MultiRecog.HandsCharacterSetKatakana(All || (t & MRCConvertType.Katakana) != 0);
            MultiRecog.HandsCharacterSetJis1Kanji(All || (t & MRCConvertType.Kanji) != 0);
            MultiRecog.HandsCharacterSetJis2Kanji(All || (t & MRCConvertType.Kanji) != 0);
            MultiRecog.HandsCharacterSetAlphabet(All || Alphabet);
            MultiRecog.HandsCharacterSetNumeric(All || Numeric);
            MultiRecog.HandsCharacterSetSymbol(All || (t & (MRCConvertType.Romaji | MRCConvertType.Url)) != 0);
            MultiRecog.HandsCharacterSetPunctuation(All || (t & (MRCConvertType.Romaji | MRCConvertType.Url)) != 0);
            // NumericValue takes precedence over TelNumber, and the else branch removes any custom
            // filter left by an earlier call.
            if ((t & MRCConvertType.NumericValue) != 0)
            {
                MultiRecog.HandsCharacterSetCustomFilterCode(NUMERIC_VALUE_CODE);
            }
            else if ((t & MRCConvertType.TelNumber) != 0)
            {
                MultiRecog.HandsCharacterSetCustomFilterCode(TEL_NUMBER_CODE);
            }
            else
            {
                MultiRecog.HandsCharacterClearCustomFilter();
            }
        }

        /// <summary>
        /// 英数字・記号を全角(Wide)または半角にする
        /// </summary>
        private static string ToWidth(string Text, bool Wide)
        {
            StringBuilder sb = new StringBuilder(Text);
            for (int i = 0; i < sb.Length; i++)
            {
                // Printable ASCII '!' to '~' moves by 0xFEE0 into U+FF01 to U+FF5E, e.g. 'A'
                // (0x41) becomes 0xFF21; the space is left unchanged.
                if (Wide && sb[i] > ' ' && sb[i] <= '~')
                {
                    sb[i] = (char)(sb[i] + 0xFEE0);
                }
                else if (!Wide && sb[i] >= '\uFF01' && sb[i] <= '\uFF5E')
                {
                    sb[i] = (char)(sb[i] - 0xFEE0);
                }
            }
            return sb.ToString();
        }

        public void Dispose()
        {
            // Leaves no points behind in the shared static recogniser.
            MultiRecog.HandsCharacterClear();
        }
    }
}
