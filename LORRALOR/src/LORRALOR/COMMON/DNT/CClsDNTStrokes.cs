/*
 * Holds one stroke's pen points in dot coordinates, with their bounding box and pen colour. Add
 * appends a point and widens Range as it goes. ReCalcRange rebuilds Range from scratch, which is
 * needed after PointPos is changed directly.
 */
using System;
using System.Drawing;

namespace LORRALOR.COMMON.DNT
{
    /// <summary>
    /// 1ストロークのペン座標(ドット)と範囲
    /// </summary>
    public class CClsDNTStrokes
    {
        /// <summary>
        /// 座標
        /// </summary>
        public PEN_EACH_STORKE_DATA[] PointPos = new PEN_EACH_STORKE_DATA[0];

        /// <summary>
        /// 座標の範囲(ReCalcRangeまたはAddで更新)
        /// </summary>
        public Rectangle Range = Rectangle.Empty;

        /// <summary>
        /// ペンの色(1 黒, 2 青, 3 赤, 4 橙)
        /// </summary>
        public UInt16 PenColor = 1;

        /// <summary>
        /// 座標を追加する
        /// </summary>
        public void Add(UInt16 x, UInt16 y)
        {
            // Array.Resize copies the whole array on each call, so building an n-point stroke
            // copies about n²/2 elements.
            Array.Resize(ref PointPos, PointPos.Length + 1);
            PointPos[PointPos.Length - 1].x = x;
            PointPos[PointPos.Length - 1].y = y;
            if (PointPos.Length == 1)
            {
                // A single point gives a zero-size range at that point.
                Range = new Rectangle(x, y, 0, 0);
            }
            else
            {
                // Right and Bottom are the largest coordinates, not one past them. For example,
                // points (5,8) then (2,10) give Left 2, Top 8, Right 5, Bottom 10, Width 3.
                Range = Rectangle.FromLTRB(Math.Min(Range.Left, x), Math.Min(Range.Top, y),
                    Math.Max(Range.Right, x), Math.Max(Range.Bottom, y));
            }
        }

        /// <summary>
        /// 座標から範囲を計算し直す
        /// </summary>
        public void ReCalcRange()
        {
            if (PointPos.Length == 0)
            {
                Range = Rectangle.Empty;
                return;
            }
            // Starting at the int extremes lets the first point set every bound; the result
            // matches repeated Add calls.
            int Left = int.MaxValue, Top = int.MaxValue, Right = int.MinValue, Bottom = int.MinValue;
            foreach (PEN_EACH_STORKE_DATA p in PointPos)
            {
                Left = Math.Min(Left, p.x);
                Top = Math.Min(Top, p.y);
                Right = Math.Max(Right, p.x);
                Bottom = Math.Max(Bottom, p.y);
            }
            Range = Rectangle.FromLTRB(Left, Top, Right, Bottom);
        }
    }
}
