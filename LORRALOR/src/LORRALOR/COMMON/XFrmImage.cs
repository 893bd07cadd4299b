/*
 * Shows one page of a LORRALORData template in a scrolling picture box: page 1 of the page's PDF
 * drawn at the view scale, a frame and name for each item, and optionally the ink of the page's
 * DNT file shifted by the page margins. Setting LORRALORData, NowPage or ViewScale updates the
 * state and calls ShowPage, which only sizes the picture box and invalidates it. XPicPage_Paint
 * does the drawing, and it opens the PDF and parses the DNT lazily, cached by file name. The mouse
 * handlers share the press point and the drag offset: a left drag moves the ink preview and raises
 * Calibrated on release, and a release without a drag selects items. Only the page buttons and
 * clicks raise events; the setters and SetSelectedIndex never do.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using LORRALOR.COMMON.DNT;
using PDFViewer;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// イメージウインドウ
    /// <para>Shows one template page: page 1 of the page's PDF file (through PDFViewer.Wrapper),
    /// the item frames, and the ink of the page's DNT file moved by the page margins. A click
    /// selects the item under the pointer ([Ctrl] adds to the selection); dragging the ink reports
    /// the move in mm through Calibrated.</para>
    /// </summary>
    public partial class XFrmImage : Form
    {
        #region イベント定義 -------------------------------------------------------
        /// <summary>
        /// ドラッグ補正のイベントパラメータ(mm)
        /// </summary>
        public class CalibrationEventArgs : EventArgs
        {
            /// <summary>
            /// Measured from the press point, so positive means dragged right or down; converted
            /// from pixels at the current view scale.
            /// </summary>
            public float Horizontal;
            public float Vertical;
        }

        public delegate void CalibrationEventHandler(object sender, CalibrationEventArgs e);
        public delegate void NowPageChangedEventHandler(object sender, NowPageChangeEventArgs e);
        public delegate void SelectedIndexChangedEventHandler(object sender, SelectedIndexChangeEventArgs e);

        /// <summary>
        /// ドラッグ補正イベント
        /// </summary>
        public event CalibrationEventHandler Calibrated;
        /// <summary>
        /// ページ変更イベント(ページ移動ボタンで変えたとき)
        /// </summary>
        public event NowPageChangedEventHandler NowPageChanged;
        /// <summary>
        /// アイテム選択変更イベント(クリックで変えたとき)
        /// </summary>
        public event SelectedIndexChangedEventHandler SelectedIndexChanged;
        #endregion イベント定義 ----------------------------------------------------

        #region フィールド ---------------------------------------------------------
        /// <summary>
        /// m_NowPage is 1-based and 0 means no page, which hides the picture box. While
        /// m_MultiSelectedIndex is non-empty, m_SelectedIndex is kept at -1 by SetSelectedIndex and
        /// MouseUp.
        /// </summary>
        private LORRALORData m_LORRALORData;
        private int m_NowPage;
        private float m_ViewScale = 100f;
        private bool m_bShowDntData = true;
        private int m_SelectedIndex = -1;
        private List<int> m_MultiSelectedIndex = new List<int>();
        // 表示中のPDFと、読み込んだDNTファイルのストローク
        private Wrapper m_Pdf = new Wrapper();
        /// <summary>
        /// Cache keys: the file is reopened or reparsed only when another name is asked for; a
        /// failed load still records the name, so the same missing file is not retried on every
        /// paint.
        /// </summary>
        private string m_PdfFileName = "";
        private string m_DntFileName = "";
        private CClsDNTPageData m_DntPage = new CClsDNTPageData();
        // ドラッグ補正
        private Point m_MouseDownPoint;
        /// <summary>
        /// Pixel offset added to the ink while dragging; Size.Empty at any other time.
        /// </summary>
        private Size m_DragDelta = Size.Empty;
        private bool m_bDragging;
        #endregion フィールド ------------------------------------------------------

        #region プロパティ ---------------------------------------------------------
        /// <summary>
        /// 読み取り専用表示の有無(アイテムは常に変更しない)
        /// </summary>
        public bool ReadOnly { get; set; }

        /// <summary>
        /// ページ分割モード(ページ分割ツール用。CallaViaでは使わない)
        /// </summary>
        public bool DivideMode { get; set; }

        /// <summary>
        /// インクのドラッグによる補正の可否
        /// </summary>
        public bool EnableCalibration { get; set; }

        /// <summary>
        /// インクの表示の有無
        /// </summary>
        public bool ShowDntData
        {
            get { return m_bShowDntData; }
            set
            {
                // Only repaints, because the picture box size does not depend on the ink.
                m_bShowDntData = value;
                XPicPage.Invalidate();
            }
        }

        /// <summary>
        /// 表示倍率(%)
        /// </summary>
        public float ViewScale
        {
            get { return m_ViewScale; }
            set
            {
                // Zero or negative falls back to 100. The combo box follows only for listed
                // values, e.g. 150 gives "150%" and is selected, while 125 leaves the combo box as
                // it is.
                m_ViewScale = (value > 0) ? value : 100f;
                string Percent = m_ViewScale.ToString() + "%";
                if (XLstScale.Items.Contains(Percent) && (string)XLstScale.SelectedItem != Percent)
                {
                    // This raises XLstScale_SelectedIndexChanged, which sees the scale already
                    // equal to m_ViewScale and does not set it again, so there is no loop.
                    XLstScale.SelectedItem = Percent;
                }
                ShowPage();
            }
        }

        /// <summary>
        /// 属性情報
        /// </summary>
        public LORRALORData LORRALORData
        {
            get { return m_LORRALORData; }
            set
            {
                m_LORRALORData = value;
                // New data starts on page 1, or 0 when there are no pages, and clears the
                // selection; NowPageChanged is not raised.
                m_NowPage = (m_LORRALORData != null && m_LORRALORData.PageCount > 0) ? 1 : 0;
                m_SelectedIndex = -1;
                m_MultiSelectedIndex = new List<int>();
                ShowPage();
            }
        }

        /// <summary>
        /// 表示ページ番号(1から。範囲外なら0)
        /// </summary>
        public int NowPage
        {
            get { return m_NowPage; }
            set
            {
                // Any value outside 1..PageCount gives 0. Setting the page already shown still
                // clears the selection.
                m_NowPage = 0;
                if (m_LORRALORData != null && value >= 1 && value <= m_LORRALORData.PageCount)
                {
                    m_NowPage = value;
                }
                m_SelectedIndex = -1;
                m_MultiSelectedIndex = new List<int>();
                ShowPage();
            }
        }

        /// <summary>
        /// PDFを描画するコントロール
        /// </summary>
        public Control PDFControl
        {
            get { return XPicPage; }
        }
        #endregion プロパティ ------------------------------------------------------

        public XFrmImage()
        {
            InitializeComponent();
            Font = SystemFonts.DefaultFont;
            // Captions come from the Tag keys of the form and of each tool item.
            Text = CClsCaption.GetCaption(Tag);
            foreach (ToolStripItem Tool in XPnlMovePage.Items)
            {
                CClsSystem.SetCaption(Tool, null);
            }
            // Selects "100%" in the combo box and runs ShowPage; with no data yet the picture box
            // is hidden.
            ViewScale = 100f;
        }

        #region 公開メソッド -------------------------------------------------------
        /// <summary>
        /// 外部からアイテムを選択する(SelectedIndexChangedは発生しない)
        /// </summary>
        public void SetSelectedIndex(int SelectedIndex, List<int> MultiSelectedIndex)
        {
            // MultiSelectedIndex must not be null. A non-empty list wins and SelectedIndex is
            // ignored; the list is copied, so later changes by the caller do not reach this form.
            if (MultiSelectedIndex.Count > 0)
            {
                m_SelectedIndex = -1;
                m_MultiSelectedIndex = new List<int>(MultiSelectedIndex);
            }
            else
            {
                m_SelectedIndex = SelectedIndex;
                m_MultiSelectedIndex = new List<int>();
            }
            XPicPage.Invalidate();
        }

        /// <summary>
        /// PDFの1ページ目の一部をビットマップに描画する
        /// </summary>
        /// <param name="PdfFileName">PDFファイル</param>
        /// <param name="Destination">描画先</param>
        /// <param name="Source">描画する範囲(PDFControlの解像度でのページ上のピクセル)</param>
        public void DrawPdfToBitmap(string PdfFileName, Bitmap Destination, Rectangle Source)
        {
            if (string.IsNullOrEmpty(PdfFileName) || !File.Exists(PdfFileName))
            {
                return;
            }
            float Dpi;
            // Uses the screen DPI of the picture box without the view scale, so Source is in the
            // pixels of a 100% view.
            using (Graphics cg = XPicPage.CreateGraphics())
            {
                Dpi = cg.DpiX;
            }
            Wrapper Pdf = new Wrapper();
            if (Pdf.OpenDocument(PdfFileName))
            {
                using (Graphics g = Graphics.FromImage(Destination))
                {
                    // PDF units are points of 1/72 inch, hence Dpi / 72. Drawing at (-X, -Y) puts
                    // Source's top-left at the bitmap origin, e.g. Source at (100, 50) draws the
                    // page at (-100, -50). A separate Wrapper leaves the cached m_Pdf as it is.
                    Pdf.DrawPage(1, g, new Point(-Source.X, -Source.Y), Dpi / 72f, true);
                }
            }
            Pdf.Dispose();
        }
        #endregion 公開メソッド ----------------------------------------------------

        #region プライベート関数 ---------------------------------------------------
        private LORRALORPageData CurrentPage
        {
            get
            {
                // Null when there is no data or NowPage is 0; every caller checks this before
                // using the page.
                if (m_LORRALORData == null || m_NowPage < 1 || m_NowPage > m_LORRALORData.PageCount)
                {
                    return null;
                }
                return m_LORRALORData.PageData[m_NowPage - 1];
            }
        }

        /// <summary>
        /// 表示倍率での1インチのピクセル数
        /// </summary>
        private float PixelsPerInch()
        {
            using (Graphics g = XPicPage.CreateGraphics())
            {
                // Example: 96 dpi at 150% gives 144 pixels per inch.
                return g.DpiX * m_ViewScale / 100f;
            }
        }

        private static float Milli2Pixel(float Milli, float PixelsPerInch)
        {
            return CClsSystem.Milli2Inch(Milli) * PixelsPerInch;
        }

        private static float Pixel2Milli(float Pixel, float PixelsPerInch)
        {
            return CClsSystem.Inch2Milli(Pixel / PixelsPerInch);
        }

        /// <summary>
        /// ページのPDFを開く(開けなければfalse)
        /// </summary>
        private bool OpenPdf(string PdfFileName)
        {
            if (string.IsNullOrEmpty(PdfFileName))
            {
                return false;
            }
            // Only a new file name closes the open document; asking again for the same name reuses
            // it.
            if (PdfFileName != m_PdfFileName)
            {
                m_Pdf.CloseDocument();
                m_PdfFileName = PdfFileName;
                if (File.Exists(PdfFileName))
                {
                    m_Pdf.OpenDocument(PdfFileName);
                }
            }
            return m_Pdf.IsOpen();
        }

        /// <summary>
        /// ページのDNTファイルを読み込む(読めなければfalse)
        /// </summary>
        private bool LoadDnt(string DntFileName)
        {
            if (string.IsNullOrEmpty(DntFileName))
            {
                return false;
            }
            if (DntFileName != m_DntFileName)
            {
                m_DntFileName = DntFileName;
                m_DntPage = new CClsDNTPageData();
                CClsFileParser FileParser = new CClsFileParser();
                FileParser.SetFileName(DntFileName);
                if (File.Exists(DntFileName) && FileParser.DoParse())
                {
                    m_DntPage.DotPerInch = FileParser.GetHeaderInfo().lDotperInch;
                    m_DntPage.Strokes = FileParser.GetStrokeData();
                }
            }
            // A file with no strokes counts as not loaded, so nothing is drawn.
            return m_DntPage.StrokeCount > 0;
        }

        /// <summary>
        /// ページの大きさ(mm): テンプレートの値、なければPDFの値、なければA4縦
        /// </summary>
        private SizeF PageSize(LORRALORPageData Page)
        {
            // Both template sizes must be positive; otherwise the PDF's first page is measured.
            if (Page.PageWidth > 0 && Page.PageHeight > 0)
            {
                return new SizeF(Page.PageWidth, Page.PageHeight);
            }
            if (OpenPdf(Page.PDFFileName))
            {
                Size Points = m_Pdf.GetPageSize(1);
                if (Points.Width > 0 && Points.Height > 0)
                {
                    // Points to mm: 595 x 842 points give about 209.9 x 297.0 mm.
                    return new SizeF(Points.Width * 25.4f / 72f, Points.Height * 25.4f / 72f);
                }
            }
            return new SizeF(210f, 297f);
        }

        /// <summary>
        /// ページを表示する
        /// </summary>
        private void ShowPage()
        {
            int PageCount = (m_LORRALORData == null) ? 0 : m_LORRALORData.PageCount;
            // With no data or page 0 all four buttons are disabled and the label reads "0 / 0".
            XBtnMoveFirstPage.Enabled = XBtnMovePrevPage.Enabled = m_NowPage > 1;
            XBtnMoveNextPage.Enabled = XBtnMoveLastPage.Enabled = m_NowPage >= 1 && m_NowPage < PageCount;
            XLblPage.Text = string.Format("{0} / {1}", m_NowPage, PageCount);
            LORRALORPageData Page = CurrentPage;
            if (Page != null)
            {
                float ppi = PixelsPerInch();
                SizeF Size = PageSize(Page);
                // Pixel sizes are truncated to whole pixels; scrolling of XPnlPage follows this
                // size.
                XPicPage.Size = new Size((int)Milli2Pixel(Size.Width, ppi), (int)Milli2Pixel(Size.Height, ppi));
            }
            XPicPage.Visible = (Page != null);
            XPicPage.Invalidate();
        }

        private void MovePage(int Page)
        {
            // An invalid page or the page already shown does nothing, so no event is raised for
            // it.
            if (m_LORRALORData == null || Page < 1 || Page > m_LORRALORData.PageCount || Page == m_NowPage)
            {
                return;
            }
            // The setter clears the selection before the event, so handlers see the new page with
            // nothing selected.
            NowPage = Page;
            if (NowPageChanged != null)
            {
                NowPageChangeEventArgs e = new NowPageChangeEventArgs();
                e.NowPage = m_NowPage;
                NowPageChanged(this, e);
            }
        }

        /// <summary>
        /// 選択の通知: 1件ならその番号、複数なら-1と一覧
        /// </summary>
        private void OnSelectedIndexChanged()
        {
            if (SelectedIndexChanged == null)
            {
                return;
            }
            SelectedIndexChangeEventArgs e = new SelectedIndexChangeEventArgs();
            // Examples: list {2, 5} gives -1 and a copy of the list; list {3} gives 3 and an empty
            // list; an empty list gives m_SelectedIndex, which may be -1.
            if (m_MultiSelectedIndex.Count > 1)
            {
                e.SelectedIndex = -1;
                e.MultiSelectedIndex = new List<int>(m_MultiSelectedIndex);
            }
            else
            {
                e.SelectedIndex = (m_MultiSelectedIndex.Count == 1) ? m_MultiSelectedIndex[0] : m_SelectedIndex;
                e.MultiSelectedIndex = new List<int>();
            }
            SelectedIndexChanged(this, e);
        }

        /// <summary>
        /// 位置にあるアイテム(重なるときは後のもの。なければ-1)
        /// </summary>
        private int ItemAt(Point Location)
        {
            LORRALORPageData Page = CurrentPage;
            float ppi = PixelsPerInch();
            // Searches from the last item, the one drawn on top, so overlapping frames resolve to
            // the topmost. The caller has already checked CurrentPage.
            for (int i = Page.ItemCount - 1; i >= 0; i--)
            {
                LORRALORItemData Item = Page.ItemData[i];
                RectangleF r = new RectangleF(Milli2Pixel(Item.Left, ppi), Milli2Pixel(Item.Top, ppi),
                    Milli2Pixel(Item.Width, ppi), Milli2Pixel(Item.Height, ppi));
                if (r.Contains(Location))
                {
                    return i;
                }
            }
            return -1;
        }
        #endregion プライベート関数 ------------------------------------------------

        #region イベント処理 -------------------------------------------------------
        private void XPicPage_Paint(object sender, PaintEventArgs e)
        {
            LORRALORPageData Page = CurrentPage;
            if (Page == null)
            {
                return;
            }
            Graphics g = e.Graphics;
            float ppi = PixelsPerInch();
            // Drawing order: white background, PDF, item frames and names, and the ink last so it
            // stays visible over the frames.
            g.Clear(Color.White);
            if (OpenPdf(Page.PDFFileName))
            {
                m_Pdf.DrawPage(1, g, Point.Empty, ppi / 72f, true);
            }
            for (int i = 0; i < Page.ItemCount; i++)
            {
                LORRALORItemData Item = Page.ItemData[i];
                bool Selected = (i == m_SelectedIndex || m_MultiSelectedIndex.Contains(i));
                // Selected items get a red 2-pixel frame, others a sea-green 1-pixel frame.
                using (Pen FramePen = new Pen(Selected ? Color.Red : Color.SeaGreen, Selected ? 2f : 1f))
                {
                    g.DrawRectangle(FramePen, Milli2Pixel(Item.Left, ppi), Milli2Pixel(Item.Top, ppi),
                        Milli2Pixel(Item.Width, ppi), Milli2Pixel(Item.Height, ppi));
                }
                g.DrawString(Item.ItemName, Font, Brushes.SeaGreen, Milli2Pixel(Item.Left, ppi), Milli2Pixel(Item.Top, ppi));
            }
            // The DNT file is parsed only when ink is shown, so hiding the ink avoids reading it.
            if (ShowDntData && LoadDnt(Page.DNTFileName))
            {
                SizeF Offset = new SizeF(Milli2Pixel(Page.MarginX, ppi) + m_DragDelta.Width,
                    Milli2Pixel(Page.MarginY, ppi) + m_DragDelta.Height);
                CClsDrawDNT.Draw(g, m_DntPage.Strokes, m_DntPage.DotPerInch, Offset, ppi);
            }
        }

        private void XPicPage_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                m_MouseDownPoint = e.Location;
                m_bDragging = false;
            }
        }

        private void XPicPage_MouseMove(object sender, MouseEventArgs e)
        {
            // The pointer position in mm goes to XStaStatus on every move, drag or not, when a
            // status label has been assigned from outside.
            float ppi = PixelsPerInch();
            if (XStaStatus != null)
            {
                XStaStatus.Text = string.Format("{0:0.0}, {1:0.0} mm", Pixel2Milli(e.X, ppi), Pixel2Milli(e.Y, ppi));
            }
            if (e.Button != MouseButtons.Left || !EnableCalibration || !ShowDntData || CurrentPage == null)
            {
                return;
            }
            // Example: with a drag size of 4 x 4, a 3-pixel move does not start a drag. Once it
            // starts it stays on until release, even if the pointer comes back near the press
            // point.
            Size Delta = new Size(e.X - m_MouseDownPoint.X, e.Y - m_MouseDownPoint.Y);
            if (m_bDragging || Math.Abs(Delta.Width) > SystemInformation.DragSize.Width
                || Math.Abs(Delta.Height) > SystemInformation.DragSize.Height)
            {
                m_bDragging = true;
                m_DragDelta = Delta;
                XPicPage.Invalidate();
            }
        }

        private void XPicPage_MouseUp(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left || CurrentPage == null)
            {
                return;
            }
            // A release after a drag reports the move and does not change the selection.
            if (m_bDragging)
            {
                float ppi = PixelsPerInch();
                CalibrationEventArgs Arg = new CalibrationEventArgs();
                Arg.Horizontal = Pixel2Milli(m_DragDelta.Width, ppi);
                Arg.Vertical = Pixel2Milli(m_DragDelta.Height, ppi);
                // The drag state is reset and the ink repainted without the offset before
                // Calibrated is raised.
                m_bDragging = false;
                m_DragDelta = Size.Empty;
                XPicPage.Invalidate();
                if (Calibrated != null)
                {
                    Calibrated(this, Arg);
                }
                return;
            }
            int Index = ItemAt(e.Location);
            // Ctrl-click on an item toggles it in the list. The current single selection is moved
            // into the list first so it is kept, e.g. item 2 selected, Ctrl-click 5 gives {2, 5},
            // and a second Ctrl-click on 5 gives {2}. Ctrl-click on empty space takes the else
            // branch and clears the selection.
            if ((Control.ModifierKeys & Keys.Control) == Keys.Control && Index >= 0)
            {
                if (m_MultiSelectedIndex.Count == 0 && m_SelectedIndex >= 0)
                {
                    m_MultiSelectedIndex.Add(m_SelectedIndex);
                }
                if (!m_MultiSelectedIndex.Remove(Index))
                {
                    m_MultiSelectedIndex.Add(Index);
                }
                m_SelectedIndex = -1;
            }
            else
            {
                m_SelectedIndex = Index;
                m_MultiSelectedIndex = new List<int>();
            }
            XPicPage.Invalidate();
            // Raised on every plain release, even when the selection did not change.
            OnSelectedIndexChanged();
        }

        private void XBtnMoveFirstPage_Click(object sender, EventArgs e)
        {
            MovePage(1);
        }

        private void XBtnMovePrevPage_Click(object sender, EventArgs e)
        {
            // MovePage ignores page 0 and pages past the end, so no bounds check is needed here.
            MovePage(m_NowPage - 1);
        }

        private void XBtnMoveNextPage_Click(object sender, EventArgs e)
        {
            MovePage(m_NowPage + 1);
        }

        private void XBtnMoveLastPage_Click(object sender, EventArgs e)
        {
            // 0 when there is no data, which MovePage rejects.
            MovePage((m_LORRALORData == null) ? 0 : m_LORRALORData.PageCount);
        }

        private void XLstScale_SelectedIndexChanged(object sender, EventArgs e)
        {
            float Scale;
            // The "%" is stripped before parsing; an equal value is skipped so ViewScale, which
            // selects this item again, does not repaint twice.
            if (float.TryParse(XLstScale.Text.TrimEnd('%'), out Scale) && Scale != m_ViewScale)
            {
                ViewScale = Scale;
            }
        }
        #endregion イベント処理 ----------------------------------------------------
    }
}
