/*
 * Decides whether a form item counts as marked by testing whether any ink stroke on the page
 * overlaps the item's rectangle; if one does, the item's ItemValue is stored in OutputValue. The
 * marking style (SELType) is an option that round-trips through a "caption=value" string and a
 * ComboBox, using caption dictionaries built in the constructor from the enum's members. ItemData
 * and DNTPageData must be set before Convert is called.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using LORRALOR.COMMON.DNT;

namespace LORRALOR.COMMON
{
  public class CClsSelectionItem : IDisposable
  {
    private const string CAPTION_PREFIX = "SelectionItem_";
    private const string CAPTION_TYPE = "Type";

    private static string c_SELTypeCaption = CClsCaption.GetCaption("SelectionItem_Type");

    private bool disposed;

    private LORRALORItemData m_ItemData;
    private CClsDNTPageData m_DNTPageData;

    /// <summary>
    /// 処理結果値
    /// </summary>
    private string m_OutputValue;

    private SELType m_SelType;

    private Dictionary<string, SELType> m_SelTypeString;
    private Dictionary<SELType, string> m_SelTypeValue;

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
    public string OutputValue
    {
      get { return m_OutputValue; }
    }
    public SELType SelType
    {
      get { return m_SelType; }
      set { m_SelType = value; }
    }
    #endregion

    #region 静的メソッド

    public static void SetItems(ComboBox XLst)
    {
      CClsSystem.SetListItems(typeof(SELType), XLst, CAPTION_PREFIX);

      if (XLst.MaxDropDownItems < XLst.Items.Count)
      {
        XLst.MaxDropDownItems = XLst.Items.Count;
      }
    }

    #endregion

    #region コンストラクタ・デストラクタ

    /// <summary>
    /// Each SELType member is mapped to its caption, SelectionItem_ plus its name, and back again;
    /// duplicate captions would make Dictionary.Add throw.
    /// </summary>
    public CClsSelectionItem()
    {
      m_OutputValue = "";
      m_ItemData = null;
      m_DNTPageData = null;
      m_SelType = SELType.Check;

      m_SelTypeString = new Dictionary<string, SELType>();
      m_SelTypeValue = new Dictionary<SELType, string>();
      Type t = typeof(SELType);
      System.Reflection.MemberInfo[] memberInfos = t.GetMembers(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static);
      foreach (System.Reflection.MemberInfo member in memberInfos)
      {
        // フィールド名を取得
        string s = GetCaption(member.Name);
        // フィールドの値を列挙型で取得
        SELType mode = (SELType) t.InvokeMember(member.Name, System.Reflection.BindingFlags.GetField, null, t, null);

        // ディクショナリに追加
        m_SelTypeString.Add(s, mode);
        m_SelTypeValue.Add(mode, s);
      }
    }

    ~CClsSelectionItem()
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
    /// 座標と比較し、だいたい合致するインク内容を処理結果値に反映する
    /// </summary>
    public bool Convert()
    {
      // OutputValue is cleared first, so a call that fails or finds no match leaves it empty.
      m_OutputValue = "";
      if (m_ItemData == null || m_DNTPageData == null)
      {
        return false;
      }

      RectangleF r0 = new RectangleF(this.m_ItemData.Location, this.m_ItemData.Size);

      foreach (var itemStroke in m_DNTPageData.Strokes)
      {
        // Stroke ranges are in page dots: dividing by DotPerInch gives inches, and Inch2Milli
        // brings them into the item's units; for example, X = 1200 at 600 dpi passes 2.0.
        Rectangle r = itemStroke.Range;
        RectangleF r2 = new RectangleF(
          CClsSystem.Inch2Milli((float) r.X / (float) m_DNTPageData.DotPerInch),
          CClsSystem.Inch2Milli((float) itemStroke.Range.Y / (float) m_DNTPageData.DotPerInch),
          CClsSystem.Inch2Milli((float) itemStroke.Range.Width / (float) m_DNTPageData.DotPerInch),
          CClsSystem.Inch2Milli((float) itemStroke.Range.Height / (float) m_DNTPageData.DotPerInch));

        // Check and Round both accept any overlap of the two rectangles, and any other SELType
        // value never sets a result. The first stroke that produces a non-empty value ends the
        // loop; an empty ItemValue keeps the search going and the method ends with false.
        switch (m_SelType)
        {
          case SELType.Check:
            if (r0.IntersectsWith(r2))
            {
              m_OutputValue = m_ItemData.ItemValue;
            }
            break;
          case SELType.Round:
            if (r2.IntersectsWith(r0) || r0.IntersectsWith(r2))
            {
              m_OutputValue = m_ItemData.ItemValue;
            }
            break;
        }
        if (!string.IsNullOrEmpty(m_OutputValue))
        {
          break;
        }
      }

      return !string.IsNullOrEmpty(m_OutputValue);
    }

    /// <summary>
    /// Writes a single "&lt;type caption&gt;=&lt;caption of m_SelType&gt;" entry, which FromString
    /// can read back.
    /// </summary>
    public string OptionToString()
    {
      string t = "";
      m_SelTypeValue.TryGetValue(m_SelType, out t);
      return string.Format("{0}={1}", c_SELTypeCaption, t);
    }
    /// <summary>
    /// Nothing is reset on empty input. Entries are split at ';' and then at their first '=', and
    /// the key may be "Type" or the localized caption. An unknown value sets m_SelType to the
    /// enum's zero value, because TryGetValue writes the default on a miss.
    /// </summary>
    public void FromString(string OptionString)
    {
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
        if (caption == CAPTION_TYPE  || caption == CClsCaption.GetCaption("SelectionItem_Type"))
        {
          TryParse(value, out m_SelType);
        }
      }
    }

    /// <summary>
    /// Combo text that is not a known caption also falls back to the enum's zero value.
    /// </summary>
    public void FromControl(System.Windows.Forms.ComboBox SelTypeControl)
    {
      TryParse(SelTypeControl.Text, out m_SelType);
    }
    /// <summary>
    /// Selects the first combo item showing the current type's caption; if no item matches, the
    /// selection stays as it was.
    /// </summary>
    public void ToControl(System.Windows.Forms.ComboBox SelTypeControl)
    {
      string t = "";
      m_SelTypeValue.TryGetValue(m_SelType, out t);
      for (int i = 0; i < SelTypeControl.Items.Count; i++)
      {
        if (SelTypeControl.Items[i].ToString() == t)
        {
          SelTypeControl.SelectedIndex = i;
          break;
        }
      }
    }

    #endregion

    #region 非公開メソッド

    private void TryParse(string s, out SELType result)
    {
      m_SelTypeString.TryGetValue(s, out result);
    }

    public static string GetCaption(string name)
    {
      return CClsCaption.GetCaption(string.Format("{0}{1}", CAPTION_PREFIX, name));
    }

    #endregion
  }
}
