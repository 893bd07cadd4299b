/*
 * Holds the settings of one handwriting-recognition field, a character count and a conversion
 * type, and turns the pen strokes that lie inside the field's rectangle into text. Convert selects
 * strokes of the page data that fall mostly inside the item's location and size and passes them to
 * a lazily created CClsMultiRecog. When CClsSysInfo.UseFastLogic is set, it also removes those
 * strokes from the shared page data. Settings move between a "key=value;key=value" string and form
 * controls, using caption dictionaries that the constructor builds from the public static members
 * of MRCConvertType. ItemData and DNTPageData must be set before Convert.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

namespace LORRALOR.COMMON
{
	#region CClsMultiRecogItem

	public class CClsMultiRecogItem : IDisposable
	{
		/// <summary>
		/// The prefix is joined to member names to form caption keys for CClsCaption.GetCaption;
		/// FromString also accepts the unprefixed names below as keys.
		/// </summary>
		private const string CAPTION_PREFIX = "MultiRecog_";
		private const string CAPTION_CONVERTTYPE = "ConvertType";
		private const string CAPTION_CHARCOUNT = "CharCount";

		private bool disposed = false;
		private Component component = new Component();

		LORRALORItemData m_ItemData;
		LORRALOR.COMMON.DNT.CClsDNTPageData m_DNTPageData;
		string m_OutputValue;
		PointF m_CharCount;
		MRCConvertType m_ConvertType;

		/// <summary>
		/// Caption-to-value and value-to-caption maps filled in the constructor; when two members
		/// share a caption or value, the later one overwrites the earlier.
		/// </summary>
		Dictionary<string, MRCConvertType> m_ConvertTypeString;
		Dictionary<MRCConvertType, string> m_ConvertTypeValue;
		/// <summary>
		/// Created by the first Convert that finds strokes, reused by later calls, and disposed
		/// with this item.
		/// </summary>
		CClsMultiRecog m_MultiRecog = null;

		/// <summary>
		/// Defaults that FromString applies before reading any option.
		/// </summary>
		private PointF c_CharCountMin = new PointF(1f, 1f);
		private MRCConvertType c_ConvertType = MRCConvertType.All;

		#region Property

		public LORRALORItemData ItemData
		{
			get { return m_ItemData; }
			set { m_ItemData = value; }
		}

		public LORRALOR.COMMON.DNT.CClsDNTPageData DNTPageData
		{
			get { return m_DNTPageData; }
			set { m_DNTPageData = value; }
		}

		public string OutputValue
		{
			get { return m_OutputValue; }
		}

		public PointF CharCount
		{
			get { return m_CharCount; }
			set { m_CharCount = value; }
		}

		/// <summary>
		/// Both accessors map the short aliases to their long counterparts, so setting Hira stores
		/// Hiragana; other values pass unchanged. FromString, FromControl and TryParse write
		/// m_ConvertType directly and skip this mapping.
		/// </summary>
		public MRCConvertType ConvertType
		{
			get
			{
				MRCConvertType type = m_ConvertType;
				switch (m_ConvertType)
				{
					case MRCConvertType.Char:
						type = MRCConvertType.All;
						break;
					case MRCConvertType.Hira:
						type = MRCConvertType.Hiragana;
						break;
					case MRCConvertType.Kana:
						type = MRCConvertType.Katakana;
						break;
					case MRCConvertType.Roma:
						type = MRCConvertType.Romaji;
						break;
					case MRCConvertType.NumZenkaku:
						type = MRCConvertType.NumericWide;
						break;
					case MRCConvertType.NumHankaku:
						type = MRCConvertType.NumericHalf;
						break;
					case MRCConvertType.NumValue:
						type = MRCConvertType.NumericValue;
						break;
					default:
						type = m_ConvertType;
						break;
				}
				return type;
			}
			set
			{
				MRCConvertType type = value;
				switch (type)
				{
					case MRCConvertType.Char:
						value = MRCConvertType.All;
						break;
					case MRCConvertType.Hira:
						value = MRCConvertType.Hiragana;
						break;
					case MRCConvertType.Kana:
						value = MRCConvertType.Katakana;
						break;
					case MRCConvertType.Roma:
						value = MRCConvertType.Romaji;
						break;
					case MRCConvertType.NumZenkaku:
						value = MRCConvertType.NumericWide;
						break;
					case MRCConvertType.NumHankaku:
						value = MRCConvertType.NumericHalf;
						break;
					case MRCConvertType.NumValue:
						value = MRCConvertType.NumericValue;
						break;
				}
				m_ConvertType = value;
			}
		}

		#endregion

		/// <summary>
		/// Localized captions resolved once for the type; OptionToString writes these as keys.
		/// </summary>
		static string c_ConvertTypeCaption = CClsCaption.GetCaption(string.Format("{0}{1}",
			CClsMultiRecogItem.CAPTION_PREFIX, CClsMultiRecogItem.CAPTION_CONVERTTYPE));
		static string c_CharCountCaption = CClsCaption.GetCaption(string.Format("{0}{1}",
			CClsMultiRecogItem.CAPTION_PREFIX, CClsMultiRecogItem.CAPTION_CHARCOUNT));

		public static void SetItems(ComboBox XLst)
		{
			Type itemType = typeof(MRCConvertType);
			CClsSystem.SetListItems(itemType, XLst, CAPTION_PREFIX);

			// Widens the drop-down so the whole list shows without scrolling.
			if (XLst.MaxDropDownItems < XLst.Items.Count)
				XLst.MaxDropDownItems = XLst.Items.Count;
		}

		public CClsMultiRecogItem()
		{
			m_OutputValue = "";
			m_ItemData = null;
			m_DNTPageData = null;
			m_ConvertTypeString = new Dictionary<string, MRCConvertType>();
			m_ConvertTypeValue = new Dictionary<MRCConvertType, string>();
			Type type = typeof(MRCConvertType);
			// On an enum type this returns its constants; each constant's value is read with
			// InvokeMember and a GetField binding.
			MemberInfo[] members = type.GetMembers(BindingFlags.Static | BindingFlags.Public);
			string s;
			MRCConvertType value;
			foreach (MemberInfo mInfo in members)
			{
				s = GetCaption(mInfo.Name);
				value = (MRCConvertType)type.InvokeMember(mInfo.Name, BindingFlags.GetField, null, type, null);
				if (m_ConvertTypeString.ContainsKey(s))
					m_ConvertTypeString[s] = value;
				else
					m_ConvertTypeString.Add(s, value);
				if (m_ConvertTypeValue.ContainsKey(value))
					m_ConvertTypeValue[value] = s;
				else
					m_ConvertTypeValue.Add(value, s);
			}
		}

		~CClsMultiRecogItem()
		{
			if (m_MultiRecog != null)
				m_MultiRecog.Dispose();
			Dispose();
		}

		#region Dispose オブジェクト

		void IDisposable.Dispose()
		{
			Dispose();
		}

		public void Dispose()
		{
			Dispose(true);

			// このオブジェクトに対するファイナライザの呼び出しを抑制
			GC.SuppressFinalize(this);
		}

		private void Dispose(bool disposing)
		{
			// Makes repeated calls do nothing.
			if (disposed) return;

			if (disposing)
			{
				// マネージ リソースを解放
				component.Dispose();
				if (m_MultiRecog != null)
					m_MultiRecog.Dispose();

			}

			// 解放処理を実行
			disposed = true;

		}

		#endregion

		#region メソッド

		/// <summary>
		/// Returns false only when the item or page data is missing; otherwise it returns true even
		/// when no stroke matched, with OutputValue left empty.
		/// </summary>
		public bool Convert()
		{
			m_OutputValue = "";
			if (m_ItemData == null || m_DNTPageData == null)
				return false;
			RectangleF r = new RectangleF(m_ItemData.Location, m_ItemData.Size);
			List<LORRALOR.COMMON.DNT.CClsDNTStrokes> dnts = new List<LORRALOR.COMMON.DNT.CClsDNTStrokes>();
			// flgs runs parallel to Strokes by index so the selected strokes can be removed
			// afterwards.
			bool[] flgs = new bool[m_DNTPageData.Strokes.Length];
			int i = 0;
			foreach (LORRALOR.COMMON.DNT.CClsDNTStrokes d in m_DNTPageData.Strokes)
			{
				flgs[i] = false;
				bool b = false;
				float cnt = 0;
				foreach (LORRALOR.COMMON.DNT.PEN_EACH_STORKE_DATA pd in d.PointPos)
				{
					// Dot coordinates are divided by DotPerInch and passed to Inch2Milli, so the
					// item rectangle is compared in Inch2Milli's units.
					PointF p = new PointF(CClsSystem.Inch2Milli((float)pd.x / (float)(m_DNTPageData.DotPerInch)),
						CClsSystem.Inch2Milli((float)pd.y / (float)(m_DNTPageData.DotPerInch)));
					if (r.Contains(p))
						cnt++;
				}
				// More than 90% of a stroke's points must lie inside: with 20 points, 19 inside
				// gives 0.95 and is selected, while 18 gives exactly 0.9 and is not. A stroke with
				// no points gives 0/0, which is NaN, so the comparison fails.
				b = (cnt / (float)(d.PointPos.Length)) > 0.9;
				if (b)
				{
					dnts.Add(d);
					flgs[i] = true;
				}
				i++;
			}
			if (dnts.Count > 0)
			{
				if (m_MultiRecog == null)
					m_MultiRecog = new CClsMultiRecog();
				m_OutputValue += m_MultiRecog.HandRecog(dnts.ToArray(), m_ConvertType);
				if (CClsSysInfo.UseFastLogic)
				{
					List<LORRALOR.COMMON.DNT.CClsDNTStrokes> newDNTs = new List<LORRALOR.COMMON.DNT.CClsDNTStrokes>(m_DNTPageData.Strokes);
					// Removing from the end keeps lower indices valid, so flgs[i] still refers to
					// the same stroke in newDNTs.
					for (i = flgs.Length - 1; i >= 0; i--)
					{
						if (flgs[i])
							newDNTs.RemoveAt(i);
					}
					// Replaces the shared page's stroke array, so later Convert calls on the same
					// page data no longer see these strokes.
					m_DNTPageData.Strokes = newDNTs.ToArray();
				}
			}
			return true;
		}

		/// <summary>
		/// Yields "charcaption=X,Y;typecaption=a,b". Every enum value whose bits are all contained
		/// in m_ConvertType is listed, so a combined value lists each of its parts, in dictionary
		/// enumeration order.
		/// </summary>
		public string OptionToString()
		{
			string charCount = string.Format("{0}={1},{2}",
				CClsMultiRecogItem.c_CharCountCaption,
				m_CharCount.X, m_CharCount.Y);
			string convertTypes="";
			foreach (KeyValuePair<MRCConvertType, string> kvp in m_ConvertTypeValue)
			{
				if ((m_ConvertType & kvp.Key) == kvp.Key)
				{
					if (!string.IsNullOrEmpty(convertTypes))
						convertTypes += ",";
					convertTypes += kvp.Value;
				}
			}
			string convertType = string.Format("{0}={1}",
				CClsMultiRecogItem.c_ConvertTypeCaption,
				convertTypes);
			return charCount + ";" + convertType;
		}

		public void FromString(string OptionString)
		{
			// Resetting first means that absent or unparsable options leave (1,1) and All.
			m_CharCount = c_CharCountMin;
			m_ConvertType = c_ConvertType;
			if (string.IsNullOrEmpty(OptionString))
				return;
			string[] optArr = OptionString.Split(';');
			foreach (string opt in optArr)
			{
				int idx = opt.IndexOf('=');
				if (idx != -1)
				{
					string key = opt.Substring(0, idx).Trim();
					string value = opt.Substring(idx + 1, opt.Length - idx - 1).Trim();
					if (key == CClsMultiRecogItem.CAPTION_CHARCOUNT ||
							key == CClsMultiRecogItem.c_CharCountCaption)
					{
						string[] vals = value.Split(',');
						if (vals.Length == 2)
						{
							float X, Y;
							// A number that fails to parse becomes 0, since float.TryParse writes
							// 0 on failure.
							float.TryParse(vals[0], out X);
							float.TryParse(vals[1], out Y);
							m_CharCount = new PointF(X, Y);
						}
					}
					if (key == CClsMultiRecogItem.CAPTION_CONVERTTYPE ||
							key == CClsMultiRecogItem.c_ConvertTypeCaption)
					{
						TryParse(value, out m_ConvertType);
					}
				}
			}
		}

		/// <summary>
		/// A zero or unparsable width or height keeps the previous character count; the combo text
		/// goes through TryParse, so unknown text yields All.
		/// </summary>
		public void FromControl(TextBox CharCountWidthControl, TextBox CharCountHeightControl, ComboBox ConvertTypeControl)
		{
			float X = 0, Y = 0;
			float.TryParse(CharCountWidthControl.Text, out X);
			float.TryParse(CharCountHeightControl.Text, out Y);
			if (X != 0 && Y != 0)
				m_CharCount = new PointF(X, Y);
			TryParse(ConvertTypeControl.Text, out m_ConvertType);
		}

		public void ToControl(TextBox CharCountWidthControl, TextBox CharCountHeightControl, ComboBox ConvertTypeControl)
		{
			CharCountWidthControl.Text = m_CharCount.X.ToString();
			CharCountHeightControl.Text = m_CharCount.Y.ToString();
			string sct = "";
			// When m_ConvertType has no caption of its own, such as a combination, sct becomes
			// null, no item matches, and the selection stays unchanged.
			m_ConvertTypeValue.TryGetValue(m_ConvertType, out sct);
			for (int i = 0; i < ConvertTypeControl.Items.Count; i++)
			{
				if (ConvertTypeControl.Items[i].ToString() == sct)
				{
					ConvertTypeControl.SelectedIndex = i;
					break;
				}
			}
		}

		/// <summary>
		/// Same rules as the ComboBox overload, but the type is copied from the panel as is.
		/// </summary>
		public void FromControl(TextBox CharCountWidthControl, TextBox CharCountHeightControl, CPnlMultiRecogOption ConvertTypeControl)
		{
			float X = 0, Y = 0;
			float.TryParse(CharCountWidthControl.Text, out X);
			float.TryParse(CharCountHeightControl.Text, out Y);
			if (X != 0 && Y != 0)
				m_CharCount = new PointF(X, Y);
			m_ConvertType = ConvertTypeControl.ConvertType;
		}

		public void ToControl(TextBox CharCountWidthControl, TextBox CharCountHeightControl, CPnlMultiRecogOption ConvertTypeControl)
		{
			CharCountWidthControl.Text = m_CharCount.X.ToString();
			CharCountHeightControl.Text = m_CharCount.Y.ToString();
			ConvertTypeControl.ConvertType = m_ConvertType;
		}

		/// <summary>
		/// Starts from All. For each listed basic kind, the All bits are cleared while all of them
		/// are still set, and then the kind is ORed in, so "Hiragana,Katakana" gives
		/// Hiragana|Katakana. Any other known caption replaces the whole result and drops earlier
		/// kinds. Unknown or untrimmed tokens are ignored.
		/// </summary>
		private void TryParse(string s, out MRCConvertType result)
		{
			result=MRCConvertType.All;
			foreach (string txt in s.Split(','))
			{
				if (m_ConvertTypeString.ContainsKey(txt))
				{
					MRCConvertType v = m_ConvertTypeString[txt];
					switch (v)
					{
						case MRCConvertType.Kanji:
						case MRCConvertType.Hiragana:
						case MRCConvertType.Katakana:
						case MRCConvertType.Romaji:
						case MRCConvertType.NumericHalf:
						case MRCConvertType.NumericWide:
							if ((result & MRCConvertType.All) == MRCConvertType.All)
								result = result ^ MRCConvertType.All;
							result = result | v;
							break;
						default:
							result = v;
							break;
					}
				}
			}
		}

		/// <summary>
		/// Looks up the localized caption of an enum member name under the MultiRecog_ prefix; the
		/// constructor uses it for its dictionaries.
		/// </summary>
		public static string GetCaption(string name)
		{
			return CClsCaption.GetCaption(string.Format("{0}{1}", CAPTION_PREFIX, name));
		}

		#endregion
	}

	#endregion
}
