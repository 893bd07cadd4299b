/*
 * Reads an ink data file through a native library into two forms: a flat array of pen events and a
 * list of colored strokes, while widening a bounding box over every stroke point. Call
 * SetFileName, then DoParse, and only then the getters. DoParse opens the file, reads its header,
 * and fills one buffer with point records and a second with their rotated copy. It then hands the
 * rotated buffer back to the library and pulls strokes out one at a time until none are left. The
 * getters return new arrays built from the fields that DoParse filled.
 */
using System;
using System.Runtime.InteropServices;

namespace LORRALOR.COMMON.DNT
{
    class CClsFileParser
    {
        // 펜 이동 이벤트
        public const UInt16 HCT_EVT_PENMOVE 	= 0x0;
        // 펜 다운 이벤트
        public const UInt16 HCT_EVT_PENDOWN 	= 0x1;
        // 펜 업   이벤트
        public const UInt16 HCT_EVT_PENUP 		= 0x2;
        // 참(true)
        public const UInt32 IF_TRUE 	= 1;
        // 거짓(false)
        public const UInt32 IF_FALSE 	= 0;

        private const string DNA_DLL = "DNA500_IF.DLL";


        /// <summary>
        /// Sequential layout keeps the fields in declared order, and that order is what the native
        /// calls read and write through the pinned arrays, so the fields must not be reordered.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        private struct PEN_STROKE_DATA
        {
            public UInt16 usStatus;     // 펜 상태정보(HCT_EVT_PENMOVE, HCT_EVT_PENDOWN, HCT_EVT_PENUP)
            public UInt16 usColor;      // 펜 색상정보
            public UInt16 x;            // X 좌표값
            public UInt16 y;            // Y 좌표값
        }


        [DllImport(DNA_DLL)]
        private static extern IntPtr DNA500_Open(string strFileName);
        [DllImport(DNA_DLL)]
        private static extern void DNA500_Close(IntPtr hInkfile);
        [DllImport(DNA_DLL)]
        private static extern UInt32 DNA500_GetHeader(ref INK_FILE_HEADER difHeader, IntPtr hInkfile);
        [DllImport(DNA_DLL)]
        private static extern void DNA500_GetStrokeSize(ref UInt32 ulFileStrokesSize, ref INK_FILE_HEADER difHeader, IntPtr hInkfile);
        [DllImport(DNA_DLL)]
        private static unsafe extern UInt32 DNA500_GetStrokes(void* ppsFileStokes, ref INK_FILE_HEADER difHeader, UInt32 ulFileStrokesSize, IntPtr hInkfile);
        [DllImport(DNA_DLL)]
        private static unsafe extern void DNA500_RotateStrokes(void* ppsRotate, void* ppsFileStokes, UInt32 ulFileStrokesSize, ref INK_FILE_HEADER difHeader);
        [DllImport(DNA_DLL)]
        private static extern void DNA500_SetStrokesBuffer(PEN_STROKE_DATA[] ppsFileStokes, UInt32 ulFileStrokesSize);
        [DllImport(DNA_DLL)]
        private static extern IntPtr DNA500_AnalyzeAndLock(ref UInt32 ulStrokeSize, ref UInt16 usPenColor);
        [DllImport(DNA_DLL)]
        private static extern void DNA500_Free(IntPtr ppesStrokes);



        public CClsFileParser()
        {
            m_strFileName = "";
            m_difHeader = default(INK_FILE_HEADER);
            m_nPntIndex = 0;
            m_pPage = null;
            m_pStroke = new CClsDNTStrokes[0];
            m_uStrokeNum = 0;
            // The minimums start high and the maximums start low, so the first point replaces
            // both. If no stroke points are read, these starting values stay in place.
            m_nMinX = 30000;
            m_nMinY = 30000;
            m_nMaxX = -30000;
            m_nMaxY = -30000;

        }

        ~CClsFileParser()
        {
            m_pPage = null;
            m_pStroke = null;
            GC.Collect();
        }

        public void SetFileName(string strFileName)
        {
            m_strFileName = strFileName;
        }
        /// <summary>
        /// Reads the file set by SetFileName: header, point records turned upright by lRotation,
        /// then one stroke per DNA500_AnalyzeAndLock. False when the file cannot be opened or is
        /// not a DNT file.
        /// </summary>
        public unsafe bool DoParse()
        {
            IntPtr hInkfile = IntPtr.Zero;
            try
            {
                hInkfile = DNA500_Open(m_strFileName);
                // Because of short-circuiting, the header is only read with a non-zero handle. The
                // early return still passes through finally, which closes any handle that was
                // opened.
                if (hInkfile == IntPtr.Zero || DNA500_GetHeader(ref m_difHeader, hInkfile) != IF_TRUE)
                {
                    return false;
                }
                UInt32 ulSize = 0;
                // The size reported here sets the capacity of both buffers below.
                DNA500_GetStrokeSize(ref ulSize, ref m_difHeader, hInkfile);
                PEN_STROKE_DATA[] FileStrokes = new PEN_STROKE_DATA[ulSize];
                PEN_STROKE_DATA[] Rotated = new PEN_STROKE_DATA[ulSize];
                // Pinning keeps both arrays in place while the native code writes through the raw
                // pointers.
                fixed (PEN_STROKE_DATA* pFile = FileStrokes, pRotated = Rotated)
                {
                    // ulSize is replaced by the count GetStrokes returns, and that count limits
                    // the rotation, m_nPntIndex and the copy loop.
                    ulSize = DNA500_GetStrokes(pFile, ref m_difHeader, ulSize, hInkfile);
                    DNA500_RotateStrokes(pRotated, pFile, ulSize, ref m_difHeader);
                }

                m_nPntIndex = (int)ulSize;
                m_pPage = new PMNTPAGE[ulSize];
                for (int i = 0; i < ulSize; i++)
                {
                    m_pPage[i].uEvent = Rotated[i].usStatus;
                    m_pPage[i].usColor = Rotated[i].usColor;
                    // The unchecked cast turns coordinates above 32767 into negatives, e.g. 40000
                    // becomes -25536.
                    m_pPage[i].x = (Int16)Rotated[i].x;
                    m_pPage[i].y = (Int16)Rotated[i].y;
                }

                // The library must have the rotated buffer before the AnalyzeAndLock loop starts
                // pulling strokes out of it.
                DNA500_SetStrokesBuffer(Rotated, ulSize);
                System.Collections.Generic.List<CClsDNTStrokes> Strokes = new System.Collections.Generic.List<CClsDNTStrokes>();
                UInt32 ulStrokeSize = 0;
                UInt16 usPenColor = 0;
                IntPtr ppesStrokes;
                // Each non-zero result points to ulStrokeSize points, and usPenColor is set for
                // that stroke. A zero pointer ends the loop.
                while ((ppesStrokes = DNA500_AnalyzeAndLock(ref ulStrokeSize, ref usPenColor)) != IntPtr.Zero)
                {
                    CClsDNTStrokes Stroke = new CClsDNTStrokes();
                    Stroke.PenColor = usPenColor;
                    PEN_EACH_STORKE_DATA* pPoint = (PEN_EACH_STORKE_DATA*)ppesStrokes;
                    for (int i = 0; i < ulStrokeSize; i++)
                    {
                        Stroke.Add(pPoint[i].x, pPoint[i].y);
                        // The bounding box is never reset in DoParse, so a second parse widens the
                        // box left by the first.
                        m_nMinX = Math.Min(m_nMinX, pPoint[i].x);
                        m_nMinY = Math.Min(m_nMinY, pPoint[i].y);
                        m_nMaxX = Math.Max(m_nMaxX, pPoint[i].x);
                        m_nMaxY = Math.Max(m_nMaxY, pPoint[i].y);
                    }
                    // Every point is copied into the stroke before this native block is freed, and
                    // the pointer is not used afterward.
                    DNA500_Free(ppesStrokes);
                    Strokes.Add(Stroke);
                }
                m_pStroke = Strokes.ToArray();
                m_uStrokeNum = (UInt32)m_pStroke.Length;
                return true;
            }
            catch (Exception)
            {
                // Any exception gives false, but fields assigned before the failure keep their new
                // values.
                return false;
            }
            finally
            {
                // Runs on every path, including the early return and the catch.
                if (hInkfile != IntPtr.Zero)
                {
                    DNA500_Close(hInkfile);
                }
            }
        }

        public INK_FILE_HEADER GetHeaderInfo()
        {
            return m_difHeader;
        }

        public UInt32 GetStrokeCount()
        {
            // Set only when DoParse succeeds, and 0 before then.
            return m_uStrokeNum;
        }

        public int GetPointNum()
        {
            return m_nPntIndex;
        }

        public PMNTPAGE[] GetPageData()
        {
            // Before DoParse, m_nPntIndex is 0, so an empty array comes back without reading the
            // null m_pPage.
            PMNTPAGE[] dum = new PMNTPAGE[m_nPntIndex];

            for (int i = 0; i < m_nPntIndex; i++)
                dum[i] = m_pPage[i];

            return dum;
        }


        public CClsDNTStrokes[] GetStrokeData()
        {
            // The array is new, but it holds the same stroke objects, so changing a returned
            // stroke changes the parser's stroke too.
            CClsDNTStrokes[] dum = new CClsDNTStrokes[m_pStroke.Length];

            for (int i = 0; i < m_pStroke.Length; i++)
                dum[i] = m_pStroke[i];

            return dum;
        }



        // 데이타파일 이름
        private string m_strFileName;
        // 데이타파일 헤더
        private INK_FILE_HEADER m_difHeader;

        // 페이지 배열 포인터
        private PMNTPAGE[] m_pPage;
        // 스트로크 배열 포인터
        private CClsDNTStrokes[] m_pStroke;

        // 전체 스트로크 개수
        private UInt32 m_uStrokeNum;
        // 전체 점 개수
        private int m_nPntIndex;

        // 눈금값의 Min X
        private int m_nMinX;
        // 눈금값의 Min Y
        private int m_nMinY;
        // 눈금값의 Max X
        private int m_nMaxX;
        // 눈금값의 Max Y
        private int m_nMaxY;

    }
}
