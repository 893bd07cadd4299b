/*
 * Declares a recognition result with a fixed three-byte candidate buffer, and the selection-mark
 * result kinds.
 */
namespace LORRALOR.COMMON
{
    public struct RecognitionResult
    {
        /// <summary>
        /// A fixed-size buffer needs unsafe code and keeps the three bytes inline within the
        /// struct.
        /// </summary>
        public unsafe fixed byte Candidate[3];
        public double Score;
        public double Probability;
        public ushort Code;
    }

    /// <summary>
    /// 選択項目認識結果タイプ
    /// </summary>
    public enum SELType
    {
        Check, Round
    }
}
