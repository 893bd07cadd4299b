/*
 * Holds one page of pen strokes together with the resolution of their dot coordinates. It can
 * build a page by copying another stroke set, and it reports the box around every stroke that has
 * points.
 */
using System;
using System.Drawing;

namespace LORRALOR.COMMON.DNT
{
    /// <summary>
    /// 1ページ分のストローク
    /// </summary>
    public class CClsDNTPageData
    {
        /// <summary>
        /// Starts as an empty array, so StrokeCount is 0 on a new page.
        /// </summary>
        private CClsDNTStrokes[] m_Strokes = new CClsDNTStrokes[0];

        /// <summary>
        /// 座標の解像度(dpi)
        /// </summary>
        public int DotPerInch;

        public CClsDNTStrokes[] Strokes
        {
            get { return m_Strokes; }
            set { m_Strokes = value; }
        }

        public int StrokeCount
        {
            get { return m_Strokes.Length; }
        }

        public CClsDNTPageData()
        {
        }

        /// <summary>
        /// Copies every stroke, so moving the points of this page leaves the given strokes as they
        /// are.
        /// </summary>
        public CClsDNTPageData(int DotPerInch, CClsDNTStrokes[] Strokes)
        {
            this.DotPerInch = DotPerInch;
            m_Strokes = new CClsDNTStrokes[Strokes.Length];
            for (int i = 0; i < Strokes.Length; i++)
            {
                m_Strokes[i] = new CClsDNTStrokes();
                m_Strokes[i].PointPos = (PEN_EACH_STORKE_DATA[])Strokes[i].PointPos.Clone();
                // Range is copied, not recomputed, so the copy keeps exactly the source's range.
                m_Strokes[i].Range = Strokes[i].Range;
                m_Strokes[i].PenColor = Strokes[i].PenColor;
            }
        }

        /// <summary>
        /// 全ストロークの範囲
        /// </summary>
        public Rectangle GetRange()
        {
            // Rectangle.Empty marks that no range is found yet; a page with no points returns
            // Empty.
            Rectangle Range = Rectangle.Empty;
            foreach (CClsDNTStrokes Stroke in m_Strokes)
            {
                if (Stroke.PointPos.Length == 0)
                {
                    continue;
                }
                // Union spans both boxes, e.g. (10,10,5,5) and (30,0,2,2) give (10,0,22,15).
                Range = (Range == Rectangle.Empty) ? Stroke.Range : Rectangle.Union(Range, Stroke.Range);
            }
            return Range;
        }
    }
}
