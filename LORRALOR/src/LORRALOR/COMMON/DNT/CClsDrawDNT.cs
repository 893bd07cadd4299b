/*
 * Draws strokes onto a Graphics. Dot coordinates are scaled to output pixels and shifted by a
 * pixel offset, and each stroke's pen colour comes from its colour code.
 */
using System.Drawing;

namespace LORRALOR.COMMON.DNT
{
    /// <summary>
    /// ストロークの描画
    /// </summary>
    public static class CClsDrawDNT
    {
        /// <summary>
        /// ストロークを描画する。座標(ドット)はDotPerInchからPixelsPerInchに換算し、Offset(ピクセル)だけずらす
        /// </summary>
        public static void Draw(Graphics g, CClsDNTStrokes[] Strokes, int DotPerInch, SizeF Offset, float PixelsPerInch)
        {
            // For example, 600-dpi dots drawn at 96 pixels per inch scale by 0.16, so dot 1000
            // lands at pixel 160 before the offset.
            float Scale = PixelsPerInch / DotPerInch;
            foreach (CClsDNTStrokes Stroke in Strokes)
            {
                if (Stroke.PointPos.Length == 0)
                {
                    continue;
                }
                PointF[] Points = new PointF[Stroke.PointPos.Length];
                for (int i = 0; i < Points.Length; i++)
                {
                    Points[i] = new PointF(Stroke.PointPos[i].x * Scale + Offset.Width, Stroke.PointPos[i].y * Scale + Offset.Height);
                }
                using (Pen ThePen = new Pen(PenColor(Stroke.PenColor)))
                {
                    // DrawLines needs at least two points, so a one-point stroke is drawn as one
                    // filled 1×1 pixel.
                    if (Points.Length == 1)
                    {
                        g.FillRectangle(ThePen.Brush, Points[0].X, Points[0].Y, 1, 1);
                    }
                    else
                    {
                        g.DrawLines(ThePen, Points);
                    }
                }
            }
        }

        /// <summary>
        /// Codes 2, 3 and 4 give blue, red and orange; code 1 and any other code draw black.
        /// </summary>
        private static Color PenColor(int Code)
        {
            switch (Code)
            {
                case 2: return Color.Blue;
                case 3: return Color.Red;
                case 4: return Color.Orange;
                default: return Color.Black;
            }
        }
    }
}
