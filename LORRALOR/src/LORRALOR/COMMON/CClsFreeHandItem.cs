/*
 * Turns the ink strokes of one page that lie inside a form item's rectangle into an image file,
 * stores that file's path in OutputValue, and keeps the item's image-type and background options.
 * Callers set ItemData and DNTPageData, and optionally ImageFolder, BackgroundImage and ViewScale,
 * before calling Convert. Convert returns false if either of the first two is null. The options
 * round-trip through a "caption=value;caption=value" string (OptionToString, FromString) and
 * through a ComboBox and CheckBox (ToControl, FromControl). Both paths use the caption
 * dictionaries that the constructor builds from the IMGType members.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

using LORRALOR.COMMON.DNT;

namespace LORRALOR.COMMON
{
  public class CClsFreeHandItem : IDisposable
  {
    private const string CAPTION_PREFIX = "FreeHandItem_";
    private const string CAPTION_TYPE = "Type";
    private const string CAPTION_WITH_BACKGROUND = "WithBackground";

    /// <summary>
    /// These localized captions are looked up once, on first use of the type, and are the keys
    /// OptionToString writes; FromString also accepts the raw CAPTION_TYPE and
    /// CAPTION_WITH_BACKGROUND names.
    /// </summary>
    private static string c_FreeHandItemTypeCaption = CClsCaption.GetCaption("FreeHandItem_Type");
    private static string c_FreeHandItemWithBackgroundCaption = CClsCaption.GetCaption("FreeHandItem_WithBackground");

    private bool disposed;

    private LORRALORItemData m_ItemData;
    private CClsDNTPageData m_DNTPageData;
    /// <summary>
    /// 出力した画像ファイルへの入力先
    /// </summary>
    private string m_OutputValue;

    /// <summary>
    /// 画像ファイルの出力先
    /// </summary>
    private string m_Folder;

    private float m_MarginX;
    private float m_MarginY;

    private IMGTypeData[] c_ImageType;
    private IMGTypeData m_ImageType;

    /// <summary>
    /// Caption-to-enum and enum-to-caption maps, filled together in the constructor so that each is
    /// the inverse of the other.
    /// </summary>
    private Dictionary<string, IMGType> m_ImageTypeString;
    private Dictionary<IMGType, string> m_ImageTypeValue;
    private Bitmap m_Background;
    private float m_ViewScale;

    private System.ComponentModel.Component component = new System.ComponentModel.Component();


    #region プロパティ定義

    public LORRALORItemData ItemData
    {
      get { return m_ItemData; }
      set { m_ItemData = value; }
    }
    public CClsDNTPageData DNTPageData
    {
      get { return m_DNTPageData; }
      set { m_DNTPageData = value; }
    }

    /// <summary>
    /// 出力した画像ファイルへの入力
    /// </summary>
    public string OutputValue
    {
      get { return m_OutputValue; }
      set { m_OutputValue = value; }
    }

    /// <summary>
    /// 画像ファイルの出力先
    /// </summary>
    public string ImageFolder
    {
      get { return m_Folder; }
      // A path that is not an existing directory is ignored and the previous folder is kept; if
      // the folder is still empty when Convert runs, CClsPath.DataPath is used.
      set
      {
        if (System.IO.Directory.Exists(value))
        {
          m_Folder = value;
        }
      }
    }

    public float MarginX
    {
      get { return m_MarginX; }
      set { m_MarginX = value; }
    }
    public float MarginY
    {
      get { return m_MarginY; }
      set { m_MarginY = value; }
    }

    public IMGTypeData ImageType
    {
      get { return m_ImageType; }
      set { m_ImageType = value; }
    }

    public Bitmap BackgroundImage
    {
      get { return m_Background; }
      set { m_Background = value; }
    }

    public float ViewScale
    {
      get { return m_ViewScale; }
      set { m_ViewScale = value; }
    }

    #endregion

    #region 静的メソッド

    /// <summary>
    /// Fills the combo with the IMGType captions under the FreeHandItem_ prefix, then raises
    /// MaxDropDownItems so the whole list drops down without scrolling.
    /// </summary>
    public static void SetItems(ComboBox XLst)
    {
      CClsSystem.SetListItems(typeof(IMGType), XLst, CAPTION_PREFIX);

      if (XLst.MaxDropDownItems < XLst.Items.Count)
      {
        XLst.MaxDropDownItems = XLst.Items.Count;
      }
    }

    #endregion

    #region コンストラクタ・デストラクタ

    public CClsFreeHandItem()
    {
      m_OutputValue = "";
      m_ItemData = null;
      m_DNTPageData = null;
      this.c_ImageType = new IMGTypeData[5];
      c_ImageType[0] = new IMGTypeData(IMGType.BMP, ImageFormat.Bmp);
      c_ImageType[1] = new IMGTypeData(IMGType.JPEG, ImageFormat.Jpeg);
      c_ImageType[2] = new IMGTypeData(IMGType.GIF, ImageFormat.Gif);
      c_ImageType[3] = new IMGTypeData(IMGType.PNG, ImageFormat.Png);
      c_ImageType[4] = new IMGTypeData(IMGType.TIFF, ImageFormat.Tiff);
      m_ImageType = new IMGTypeData(c_ImageType[0]);

      m_ImageTypeString = new Dictionary<string, IMGType>();
      m_ImageTypeValue = new Dictionary<IMGType, string>();
      // The public static members of an enum are its named constants, so each IMGType member gets
      // the caption FreeHandItem_ plus its name, and its value is read by reflection; two members
      // with the same caption would make Dictionary.Add throw and fail construction.
      Type t = typeof(IMGType);
      System.Reflection.MemberInfo[] memberInfos = 
        t.GetMembers(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static);
      foreach (System.Reflection.MemberInfo member in memberInfos)
      {
        // フィールド名を取得
        string s = GetCaption(member.Name);
        // フィールドの値を列挙型で取得
        IMGType mode = (IMGType) t.InvokeMember(member.Name,
          System.Reflection.BindingFlags.GetField, null, t, null);

        // ディクショナリに追加
        m_ImageTypeString.Add(s, mode);
        m_ImageTypeValue.Add(mode, s);
      }

      this.m_Background = null;
      // 100 means unscaled: Convert draws at m_ViewScale * 96 / 100, which is 96 at this default.
      this.m_ViewScale = 100.0f;
    }

    ~CClsFreeHandItem()
    {
      Dispose();
    }

    // === Implementation of IDisposable ===
    #region IDisposable Members
    void IDisposable.Dispose()
    {
      Dispose();
    }
    public void Dispose()
    {
      Dispose(true);

      GC.SuppressFinalize(this);
    }
    #endregion

    /// <summary>
    /// The disposed flag makes repeated calls harmless; only the internal Component is released
    /// here, and BackgroundImage is not disposed.
    /// </summary>
    private void Dispose(bool disposing)
    {
      if (!this.disposed)
      {
        if (disposing)
        {
          component.Dispose();
        }
      }
      this.disposed = true;
    }
    #endregion

    #region 公開メソッド

    /// <summary>
    /// インクから手書き図形に変換し、OutputValueに出力先を格納する
    /// </summary>
    public bool Convert()
    {
      if (m_ItemData == null || m_DNTPageData == null)
      {
        return false;
      }

      // r0 is the item rectangle in the item's own units, and r1 is the same rectangle in page
      // dots: each value goes through Milli2Inch and is then multiplied by DotPerInch.
      RectangleF r0 = new RectangleF(this.m_ItemData.Location, this.m_ItemData.Size);
      RectangleF r1 = new RectangleF(
        this.m_DNTPageData.DotPerInch * CClsSystem.Milli2Inch(r0.X),
        this.m_DNTPageData.DotPerInch * CClsSystem.Milli2Inch(r0.Y),
        this.m_DNTPageData.DotPerInch * CClsSystem.Milli2Inch(r0.Width),
        this.m_DNTPageData.DotPerInch * CClsSystem.Milli2Inch(r0.Height));
      // strokes gets one slot for each page stroke that overlaps the item, and later becomes the
      // stroke set of pd, a page at the same resolution that holds only this item's ink.
      CClsDNTStrokes[] strokes = new CClsDNTStrokes[0];
      var pd = new CClsDNTPageData(this.m_DNTPageData.DotPerInch, strokes);
      foreach (var itemStroke in m_DNTPageData.Strokes)
      {
        // Strokes with no points are skipped; for the rest, the dot-based Range is converted into
        // r0's units (dots / DotPerInch, then Inch2Milli) so that a rectangle overlap test can
        // reject strokes away from the item.
        if (itemStroke.PointPos.Length <= 0)
        {
          continue;
        }
        Rectangle r = itemStroke.Range;
        RectangleF r2 = new RectangleF(
          CClsSystem.Inch2Milli((float) r.X / (float) m_DNTPageData.DotPerInch),
          CClsSystem.Inch2Milli((float) itemStroke.Range.Y / (float) m_DNTPageData.DotPerInch),
          CClsSystem.Inch2Milli((float) itemStroke.Range.Width / (float) m_DNTPageData.DotPerInch),
          CClsSystem.Inch2Milli((float) itemStroke.Range.Height / (float) m_DNTPageData.DotPerInch));
        if (!r0.IntersectsWith(r2))
        {
          continue;
        }

        // An overlapping stroke gets a slot even if none of its points lie inside r1; that slot
        // then holds a stroke with no points.
        Array.Resize(ref strokes, strokes.Length + 1);
        var stroke = new CClsDNTStrokes();
        stroke.PenColor = itemStroke.PenColor;
        itemStroke.ReCalcRange();
        // Only points inside r1 are copied, shifted so that r1's top-left becomes (0,0); with r1.X
        // = 600, a point at x = 650 is stored as 50.
        foreach (var p in itemStroke.PointPos)
        {
          if (!r1.Contains(p.x, p.y))
          {
            continue;
          }
          stroke.Add((ushort) (p.x - r1.X), (ushort) (p.y - r1.Y));
        }

        strokes[strokes.Length - 1] = stroke;
      }

      if (strokes.Length <= 0)
      {
        return false;
      }

      Bitmap b = null;
      try
      {
        pd.Strokes = strokes;
        Rectangle r = pd.GetRange();
        // With a background, the bitmap takes the background's pixel size. Otherwise its size
        // comes from the stroke range scaled to 96 dpi: for Left 100 and Right 700 at 600 dpi, the
        // width is (100 + 700) * 96 / 600 = 128 pixels.
        if (m_ImageType.WithBackground && m_Background != null)
        {
          b = new Bitmap(m_Background.Width, m_Background.Height, PixelFormat.Format24bppRgb);
        }
        else
        {
          b = new Bitmap(
            (r.Left + r.Right) * 96 / pd.DotPerInch,
            (r.Top + r.Bottom) * 96 / pd.DotPerInch, PixelFormat.Format24bppRgb);
        }
        // The ink is drawn at 96 pixels per inch; a new bitmap under Mono reports 0 dpi, which the
        // PNG resampling below divides by.
        b.SetResolution(96, 96);

        Graphics g = Graphics.FromImage(b);
        if (m_ImageType.WithBackground && m_Background != null)
        {
          g.DrawImage(m_Background, new Point(0, 0));
        }
        else
        {
          g.FillRectangle(new SolidBrush(Color.White), 0, 0, b.Width, b.Height);
        }

        // The strokes are drawn with no offset, at ViewScale percent of 96 dpi, over the
        // background or the white fill drawn just before.
        CClsDrawDNT.Draw(g, pd.Strokes, pd.DotPerInch, new SizeF(0, 0), this.m_ViewScale * 96.0f / 100.0f);
        g.Dispose();
        
        {
          // An existing file named by OutputValue is overwritten. Otherwise the first free name
          // from 001 to 998 in the folder is used, with the lower-cased IMGType name as the
          // extension and jpg for JPEG, for example 001.png. If all 998 names are taken, false is
          // returned and the finally block still disposes b.
          string outfile = "";
        if (System.IO.File.Exists(m_OutputValue))
        {
          outfile = m_OutputValue;
        }
        else
        {
          if (string.IsNullOrEmpty(m_Folder))
          {
            m_Folder = CClsPath.DataPath;
          }

          bool isSuccess = false;
          for (int i = 1; i < 999; i++)
          {
            string sext = m_ImageType.Type.ToString().ToLower();
            if (m_ImageType.Type == IMGType.JPEG)
            {
              sext = "jpg";
            }

            outfile = System.IO.Path.Combine(m_Folder, i.ToString("000") + "." + sext);
            if (!System.IO.File.Exists(outfile))
            {
              isSuccess = true;
              break;
            }
          }

          if (!isSuccess)
          {
            return false;
          }
        }

        b.Save(outfile, m_ImageType.Format);
        // A PNG is resampled from 96 to 72 dpi and saved again over the same file: a 960 x 480
        // bitmap becomes 720 x 360 (960 * 72 / 96).
        if (m_ImageType.Format == ImageFormat.Png)
        {
          Bitmap b2 = new Bitmap(
            (int) ((float) b.Width * 72.0f / b.HorizontalResolution),
            (int) ((float) b.Height * 72.0f / b.VerticalResolution), PixelFormat.Format24bppRgb);
          b2.SetResolution(72, 72);
          g = Graphics.FromImage(b2);
          g.DrawImage(b, new Rectangle(Point.Empty, b2.Size), 0, 0, b.Width, b.Height, GraphicsUnit.Pixel);
          g.Dispose();
          b2.Save(outfile, m_ImageType.Format);
          b2.Dispose();
          b2 = null;
        }
        else
        {
          b.Save(outfile, m_ImageType.Format);
        }
        // OutputValue is replaced only on success, so a later Convert that does not reset it
        // writes over the same file.
        m_OutputValue = outfile;
        return true;
        }
      }
      catch (Exception)
      {
      }
      finally
      {
        if (b != null)
        {
          b.Dispose();
        }
      }
      // Any exception thrown while drawing or saving is swallowed and reported only as false.
      return false;
    }

    /// <summary>
    /// When the current type has no caption, TryGetValue yields null, and Format prints it as an
    /// empty value.
    /// </summary>
    public string OptionToString()
    {
      string t = "";
      m_ImageTypeValue.TryGetValue(m_ImageType.Type, out t);
      string option1 = string.Format("{0}={1}", c_FreeHandItemTypeCaption, t);

      string option2 = string.Format("{0}={1}", c_FreeHandItemWithBackgroundCaption, m_ImageType.WithBackground.ToString());

      return option1 + ";" + option2;
    }
    /// <summary>
    /// WithBackground is reset to false first, so an empty string, or one with no such entry, turns
    /// the background off. Each ';' piece is split at its first '=' and trimmed, and pieces without
    /// '=' or with unknown keys are ignored. A Type entry replaces m_ImageType as a whole, so a
    /// WithBackground entry is kept only if it comes after it, which is the order OptionToString
    /// writes.
    /// </summary>
    public void FromString(string OptionString)
    {
      this.m_ImageType.WithBackground = false;
      if (string.IsNullOrEmpty(OptionString))
      {
        return;
      }

      string[] s = OptionString.Split(';');
      foreach (string ss in s)
      {
        int i = ss.IndexOf('=');
        if (i == -1)
        {
          continue;
        }

        string caption = ss.Substring(0, i).Trim();
        string value = ss.Substring(i + 1, ss.Length - i - 1).Trim();
        if (caption == CAPTION_TYPE || caption == c_FreeHandItemTypeCaption)
        {
          TryParse(value, out this.m_ImageType);
        }
        if (caption == CAPTION_WITH_BACKGROUND || caption == c_FreeHandItemWithBackgroundCaption)
        {
          // A value that Boolean.TryParse rejects leaves WithBackground false.
          Boolean.TryParse(value, out this.m_ImageType.WithBackground);
        }
      }
    }

    /// <summary>
    /// The type is parsed before the check box is read, because TryParse replaces m_ImageType as a
    /// whole.
    /// </summary>
    public void FromControl(System.Windows.Forms.ComboBox ImageTypeControl, System.Windows.Forms.CheckBox WithBackgroundControl)
    {
      TryParse(ImageTypeControl.Text, out m_ImageType);
      m_ImageType.WithBackground = WithBackgroundControl.Checked;
    }
    /// <summary>
    /// Selects the first combo item whose text equals the current type's caption; if no item
    /// matches, the selection is left unchanged.
    /// </summary>
    public void ToControl(System.Windows.Forms.ComboBox ImageTypeControl, System.Windows.Forms.CheckBox WithBackgroundControl)
    {
      string t = "";
      m_ImageTypeValue.TryGetValue(m_ImageType.Type, out t);
      for (int i = 0; i < ImageTypeControl.Items.Count; i++)
      {
        if (ImageTypeControl.Items[i].ToString() == t)
        {
          ImageTypeControl.SelectedIndex = i;
          break;
        }
      }

      WithBackgroundControl.Checked = m_ImageType.WithBackground;
    }

    #endregion

    #region 非公開メソッド

    /// <summary>
    /// An unknown caption yields a new default IMGTypeData; a known one yields one built from the
    /// matching c_ImageType entry.
    /// </summary>
    private void TryParse(string s, out IMGTypeData result)
    {
      result = new IMGTypeData();

      if (m_ImageTypeString.ContainsKey(s))
      {
        IMGType im = m_ImageTypeString[s];
        foreach (IMGTypeData type in c_ImageType)
        {
          if (im == type.Type)
          {
            result = new IMGTypeData(type);
            break;
          }
        }
      }
    }

    public static string GetCaption(string name)
    {
      return CClsCaption.GetCaption(string.Format("{0}{1}", CAPTION_PREFIX, name));
    }

    #endregion
  }
}
