/*
 * Presents a choice of character kinds for conversion as check boxes in three bordered panels, and
 * maps it to and from an MRCConvertType value through ConvertType. Three CheckedChanged handlers
 * enforce which boxes may be on together. The setter and the handlers share m_bDontRaiseEvent so
 * that changes made in code do not re-enter a handler. LayoutForm positions every control from the
 * top down by chaining CalcTopPos. It runs once after InitializeComponent in the constructor and
 * again on each font change.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
	/// <summary>
	/// Three bordered panels of check boxes pick the conversion kinds. The CheckedChanged handlers
	/// clear conflicting boxes, so ConvertType reads back one consistent choice.
	/// </summary>
	public class CPnlMultiRecogOption : System.Windows.Forms.UserControl
	{

		/// <summary>
		/// Set directly to All by the constructor, without going through the ConvertType setter.
		/// </summary>
		private MRCConvertType m_ConvertType;
		/// <summary>
		/// Read from the check boxes every time. The getter also overwrites m_ConvertType, so the
		/// field only holds the last value read or set.
		/// </summary>
		public MRCConvertType ConvertType {
			// Example: NumericHalf, Hiragana and Katakana checked give NumericHalf | Hiragana |
			// Katakana. If Url is also checked, the getter returns Url alone.
			get {
				// Later checks override earlier ones. With no box checked the result is 0.
				m_ConvertType = 0;
				if (this.XChkAll.Checked) {
					m_ConvertType = MRCConvertType.All;
				}
				if (this.XChkAlphaNumeric.Checked) {
					m_ConvertType = MRCConvertType.AlphaNumeric;
				}
				if (this.XChkNumericHalf.Checked) {
					m_ConvertType = MRCConvertType.NumericHalf;
				}
				if (this.XChkNumericWide.Checked) {
					m_ConvertType = MRCConvertType.NumericWide;
				}

				// These flags are OR-ed onto whatever came before, so the scripts combine with a
				// digit width or with each other.
				if (this.XChkKanji.Checked) {
					m_ConvertType |= MRCConvertType.Kanji;
				}
				if (this.XChkHiragana.Checked) {
					m_ConvertType |= MRCConvertType.Hiragana;
				}
				if (this.XChkKatakana.Checked) {
					m_ConvertType |= MRCConvertType.Katakana;
				}
				if (this.XChkRomaji.Checked) {
					m_ConvertType |= MRCConvertType.Romaji;
				}

				// The special-use boxes come last, so any one of them replaces everything built
				// above.
				if (this.XChkNumericValue.Checked) {
					m_ConvertType = MRCConvertType.NumericValue;
				}
				if (this.XChkUrl.Checked) {
					m_ConvertType = MRCConvertType.Url;
				}
				if (this.XChkTelNumber.Checked) {
					m_ConvertType = MRCConvertType.TelNumber;
				}

				return m_ConvertType;
			}
			// The handlers' exclusion rules are not applied here, so a value carrying several bits
			// checks every matching box, even pairs the handlers would keep apart.
			set {
				m_ConvertType = value;

				// Without this flag, each box changed below would raise CheckedChanged and the
				// handlers would clear the other boxes mid-update.
				this.m_bDontRaiseEvent = true;

				// Every box is cleared first, so a box whose flag is absent from the new value
				// ends up unchecked.
				this.XChkAll.Checked = false;
				this.XChkAlphaNumeric.Checked = false;

				this.XChkNumericHalf.Checked = false;
				this.XChkNumericWide.Checked = false;

				this.XChkKanji.Checked = false;
				this.XChkHiragana.Checked = false;
				this.XChkKatakana.Checked = false;
				this.XChkRomaji.Checked = false;

				this.XChkNumericValue.Checked = false;
				this.XChkUrl.Checked = false;
				this.XChkTelNumber.Checked = false;

				// A box is checked when every bit of its flag is present in the value.
				if ((m_ConvertType & MRCConvertType.All) == MRCConvertType.All) {
					this.XChkAll.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.AlphaNumeric) == MRCConvertType.AlphaNumeric) {
					this.XChkAlphaNumeric.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.NumericHalf) == MRCConvertType.NumericHalf) {
					this.XChkNumericHalf.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.NumericWide) == MRCConvertType.NumericWide) {
					this.XChkNumericWide.Checked = true;
				}

				if ((m_ConvertType & MRCConvertType.Kanji) == MRCConvertType.Kanji) {
					this.XChkKanji.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.Hiragana) == MRCConvertType.Hiragana) {
					this.XChkHiragana.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.Katakana) == MRCConvertType.Katakana) {
					this.XChkKatakana.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.Romaji) == MRCConvertType.Romaji) {
					this.XChkRomaji.Checked = true;
				}

				if ((m_ConvertType & MRCConvertType.NumericValue) == MRCConvertType.NumericValue) {
					this.XChkNumericValue.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.Url) == MRCConvertType.Url) {
					this.XChkUrl.Checked = true;
				}
				if ((m_ConvertType & MRCConvertType.TelNumber) == MRCConvertType.TelNumber) {
					this.XChkTelNumber.Checked = true;
				}

				// From here on, user clicks reach the handlers again.
				this.m_bDontRaiseEvent = false;
			}
		}

		/// <summary>
		/// Each placement reads the Bottom of a control placed just before it, so reordering these
		/// steps would stack controls on stale positions.
		/// </summary>
		private void LayoutForm()
		{
			// 子のコントロールに対してツールチップを設定
			foreach (Control objControl in this.Controls) {
				// Only direct children are visited; boxes inside the panels are not passed here.
				CClsSystem.SetCaption(objControl, XTipOption);
			}

			// 上の場所から順に整列
			this.CalcTopPos(this.XPnlCategory1, this.XLblConvertOption);
			// The divider sits at half the panel width. With 468 that is 234, and the first label
			// is centred in the left half: (234 - 65) / 2 = 84.
			this.XObjLine.Left = this.XPnlCategory1.Width / 2;
			this.XLblConvertCategory1.Left = (this.XObjLine.Left - this.XLblConvertCategory1.Width) / 2;
			// The returned top is stored on XChkAll again, which CalcTopPos has already done.
			this.XChkAll.Top = this.CalcTopPos(this.XChkAll, this.XLblConvertCategory1);
			// Centres the second label in the right half. With a client width of 466: 234 + (466 -
			// 234 - 53) / 2 = 234 + 89 = 323.
			this.XLblConvertCategory2.Left = this.XObjLine.Left + (this.XPnlCategory1.ClientSize.Width - this.XObjLine.Left - this.XLblConvertCategory2.Width) / 2;
			// The two boxes share a row only while both labels keep equal tops and heights,
			// because neither label's Top is set here.
			this.CalcTopPos(this.XChkAlphaNumeric, this.XLblConvertCategory2);
			// The height is set first so the divider can be sized from it. The padding is added on
			// the next resize, so the divider ends at the lower box's margin.
			this.XPnlCategory1.Height = this.XChkAlphaNumeric.Bottom + this.XChkAlphaNumeric.Margin.Bottom;
			this.XObjLine.Height = this.XPnlCategory1.ClientSize.Height - this.XObjLine.Margin.Bottom - this.XObjLine.Top;
			this.XPnlCategory1.ClientSize = new System.Drawing.Size(this.XPnlCategory1.ClientSize.Width, this.XChkAlphaNumeric.Bottom + this.XChkAlphaNumeric.Margin.Bottom + this.XPnlCategory1.Padding.Bottom);
			// Moves the scripts panel below the first panel using the first panel's new height.
			this.CalcTopPos(this.XPnlCategory3, this.XPnlCategory1);
			// Centres the heading across the whole panel, since this panel has no divider.
			this.XLblConvertCategory3.Left = (this.XPnlCategory3.Width - this.XLblConvertCategory3.Width) / 2;
			{
				// Only the first-column boxes are measured, because the second column's Left
				// depends on their widths.
				int intWorkMax = 0;
				intWorkMax = Math.Max(intWorkMax, this.XChkHiragana.Width);
				intWorkMax = Math.Max(intWorkMax, this.XChkKatakana.Width);
				intWorkMax = Math.Max(intWorkMax, this.XChkNumericValue.Width);
				// The second column starts right of the widest of these three boxes plus both
				// margins, e.g. 12 + 98 + 12 + 12 = 134.
				this.XChkRomaji.Left = this.XChkNumericHalf.Left = this.XChkNumericWide.Left = this.XChkHiragana.Left + intWorkMax + this.XChkHiragana.Margin.Right + this.XChkRomaji.Margin.Left;
				// Each second-column box takes the top returned for its first-column row, so the
				// rows line up.
				this.XChkRomaji.Top = this.CalcTopPos(this.XChkKanji, this.XLblConvertCategory3);
				this.XChkNumericHalf.Top = this.CalcTopPos(this.XChkHiragana, this.XChkKanji);
				this.XChkNumericWide.Top = this.CalcTopPos(this.XChkKatakana, this.XChkHiragana);
				// Katakana ends the bottom row of the first column, and NumericWide shares its
				// top, so the panel height follows Katakana's bottom margin plus padding.
				this.XPnlCategory3.ClientSize = new System.Drawing.Size(this.XPnlCategory3.ClientSize.Width, this.XChkKatakana.Bottom + this.XChkKatakana.Margin.Bottom + this.XPnlCategory3.Padding.Bottom);
				// Moves the special-use panel below the scripts panel after that panel has been
				// resized.
				this.CalcTopPos(this.XPnlCategory4, this.XPnlCategory3);
				this.XLblConvertCategory4.Left = (this.XPnlCategory4.Width - this.XLblConvertCategory4.Width) / 2;
				// The three special-use boxes form a single column, each placed under the one
				// before.
				this.CalcTopPos(this.XChkNumericValue, this.XLblConvertCategory4);
				this.CalcTopPos(this.XChkUrl, this.XChkNumericValue);
				this.CalcTopPos(this.XChkTelNumber, this.XChkUrl);
				// The panel height ends at the last box's bottom margin plus padding, as with the
				// other panels.
				this.XPnlCategory4.ClientSize = new System.Drawing.Size(this.XPnlCategory4.ClientSize.Width, this.XChkTelNumber.Bottom + this.XChkTelNumber.Margin.Bottom + this.XPnlCategory4.Padding.Bottom);
				// The control's own height follows the last panel, so font changes resize it.
				this.Height = this.XPnlCategory4.Bottom + this.XPnlCategory4.Margin.Bottom + this.Padding.Bottom;
			}
		}

		/// <summary>
		/// Places target just below start, honouring both margins, and returns that top. Example:
		/// label top 12, height 12, margin 3, panel margin 3 gives 24 + 3 + 3 = 30.
		/// </summary>
		private int CalcTopPos(Control target, Control start)
		{
			int intTop = 0;
			// If a read throws, the partial sum is kept (0 when start is null) and target is still
			// moved.
			try {
				intTop += start.Bottom;
				intTop += start.Margin.Bottom;
				intTop += target.Margin.Top;
			} catch (Exception) {
				//無視
			}
			target.Top = intTop;
			return intTop;
		}

		/// <summary>
		/// InitializeComponent must run first, because LayoutForm and the default check both use
		/// the controls it creates.
		/// </summary>
		public CPnlMultiRecogOption() : base()
		{
			this.InitializeComponent();

			// フォントをシステム標準フォントに
			this.Font = System.Drawing.SystemFonts.DefaultFont;
			// Called explicitly, so the layout does not depend on whether the font assignment
			// raised FontChanged.
			this.LayoutForm();

			// 初期値
			this.m_ConvertType = MRCConvertType.All;
			// Events are not suppressed here, so this raises Category1_CheckedChanged, which
			// unchecks every other box.
			this.XChkAll.Checked = true;
		}

		/// <summary>
		/// Wired to FontChanged in InitializeComponent.
		/// </summary>
		private void CPnlMultiRecogOption_FontChanged(object sender, System.EventArgs e)
		{
			// AutoSize boxes and labels change size with the font, so every position is
			// recomputed.
			this.LayoutForm();
		}

		/// <summary>
		/// True while code is changing boxes. Each handler returns at once while the flag is set,
		/// and each handler sets it to false on exit.
		/// </summary>
		private bool m_bDontRaiseEvent = false;

		/// <summary>
		/// "All" and "AlphaNumeric" exclude each other and every other box. Only checking acts;
		/// unchecking leaves the rest as they are.
		/// </summary>
		private void Category1_CheckedChanged(object sender, System.EventArgs e)
		{
			// CheckedChangedここから

			// 選択肢イベントの発生を制限する場合
			if (this.m_bDontRaiseEvent)
			{
				// The ConvertType setter relies on this early return to set several boxes at once.
				return;
			}

			// チェックボックスからなるイベントでなければ
			if (sender.GetType() != typeof(System.Windows.Forms.CheckBox))
			{
				// Exact type test: a CheckBox subclass is ignored.
				return;
			}

			// チェックを入れた場合の処理
			if (((System.Windows.Forms.CheckBox)sender).Checked)
			{
				// Keeps the unchecks below from re-entering any handler.
				this.m_bDontRaiseEvent = true;

				// チェック対象
				if (((System.Windows.Forms.CheckBox)sender).Name == this.XChkAll.Name) {
					// The sender is matched by Name, so the two boxes in this panel must keep
					// distinct names.
					this.XChkAlphaNumeric.Checked = false;
				} else {
					// Any sender other than XChkAll is taken to be XChkAlphaNumeric, the only
					// other box wired to this handler.
					this.XChkAll.Checked = false;
				}

				this.XChkKanji.Checked = false;
				this.XChkHiragana.Checked = false;
				this.XChkKatakana.Checked = false;
				this.XChkRomaji.Checked = false;

				this.XChkNumericHalf.Checked = false;
				this.XChkNumericWide.Checked = false;

				this.XChkNumericValue.Checked = false;
				this.XChkUrl.Checked = false;
				this.XChkTelNumber.Checked = false;

			}

			// 終了処理
			this.m_bDontRaiseEvent = false;

			// CheckedChangedここまで

		}

		/// <summary>
		/// Scripts may combine, but half-width and full-width digits exclude each other. Either
		/// clears the first and last panels.
		/// </summary>
		private void Category2_CheckedChanged(object sender, System.EventArgs e)
		{
			// CheckedChangedここから

			// 選択肢イベントの発生を制限する場合
			if (this.m_bDontRaiseEvent)
			{
				// Returning here also ignores the uncheck changes made by the other handlers,
				// which are made while the flag is set.
				return;
			}

			// チェックボックスからなるイベントでなければ
			if (sender.GetType() != typeof(System.Windows.Forms.CheckBox))
			{
				return;
			}

			// チェックを入れた場合の処理
			if (((System.Windows.Forms.CheckBox)sender).Checked)
			{
				// Suppression keeps the boxes cleared below from running Category1 or Category3.
				this.m_bDontRaiseEvent = true;

				// Any script or digit choice cancels the all-in-one choices in the first panel.
				this.XChkAll.Checked = false;
				this.XChkAlphaNumeric.Checked = false;

				// チェック対象
				if (((System.Windows.Forms.CheckBox)sender).Name == this.XChkNumericHalf.Name) {
					// The scripts are never cleared here, so Kanji, Hiragana, Katakana and Romaji
					// can be combined with each other and with one digit width.
					this.XChkNumericWide.Checked = false;
				}
				if (((System.Windows.Forms.CheckBox)sender).Name == this.XChkNumericWide.Name) {
					this.XChkNumericHalf.Checked = false;
				}

				// A combination cannot coexist with a special use, which the ConvertType getter
				// would let override it anyway.
				this.XChkNumericValue.Checked = false;
				this.XChkUrl.Checked = false;
				this.XChkTelNumber.Checked = false;

			}

			// 終了処理
			this.m_bDontRaiseEvent = false;

			// CheckedChangedここまで

		}

		/// <summary>
		/// Only one special use may be on; it clears every box in the other panels. The else branch
		/// is the phone-number box.
		/// </summary>
		private void Category3_CheckedChanged(object sender, System.EventArgs e)
		{
			// CheckedChangedここから

			// 選択肢イベントの発生を制限する場合
			if (this.m_bDontRaiseEvent)
			{
				return;
			}

			// チェックボックスからなるイベントでなければ
			if (sender.GetType() != typeof(System.Windows.Forms.CheckBox))
			{
				return;
			}

			// チェックを入れた場合の処理
			if (((System.Windows.Forms.CheckBox)sender).Checked)
			{
				// Suppression keeps the boxes cleared below from running Category1 or Category2.
				this.m_bDontRaiseEvent = true;

				this.XChkAll.Checked = false;
				this.XChkAlphaNumeric.Checked = false;

				// カテゴリ1,2もクリア
				this.XChkKanji.Checked = false;
				this.XChkHiragana.Checked = false;
				this.XChkKatakana.Checked = false;
				this.XChkRomaji.Checked = false;
				this.XChkNumericHalf.Checked = false;
				this.XChkNumericWide.Checked = false;

				// チェック対象
				if (((System.Windows.Forms.CheckBox)sender).Name == this.XChkNumericValue.Name) {
					// Of the three special-use boxes, only the sender stays checked.
					this.XChkUrl.Checked = false;
					this.XChkTelNumber.Checked = false;
				} else if (((System.Windows.Forms.CheckBox)sender).Name == this.XChkUrl.Name) {
					this.XChkNumericValue.Checked = false;
					this.XChkTelNumber.Checked = false;
				} else {
					this.XChkNumericValue.Checked = false;
					this.XChkUrl.Checked = false;
				}

			}

			// 終了処理
			this.m_bDontRaiseEvent = false;

			// CheckedChangedここまで

		}

		/// <summary>
		/// components owns XTipOption because the tooltip was built with this container.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// components is disposed only on an explicit Dispose call, not when disposing is
			// false.
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region コンポーネント デザイナで生成されたコード

		//メモ: 以下のプロシージャは、コンポーネント デザイナで必要です
		//コンポーネント デザイナを使用して変更してください。
		//コード エディタでは、変更を行わないでください。
		private System.Windows.Forms.Label XLblConvertOption;
		private System.Windows.Forms.Panel XPnlCategory1;
		private System.Windows.Forms.CheckBox XChkAll;
		private System.Windows.Forms.Label XLblConvertCategory1;
		/// <summary>
		/// A bordered panel 1 pixel wide that draws the vertical divider in the first panel.
		/// LayoutForm sets its Left and Height.
		/// </summary>
		private System.Windows.Forms.Panel XObjLine;
		private System.Windows.Forms.CheckBox XChkAlphaNumeric;
		private System.Windows.Forms.Label XLblConvertCategory2;
		private System.Windows.Forms.Panel XPnlCategory3;
		private System.Windows.Forms.CheckBox XChkHiragana;
		private System.Windows.Forms.Label XLblConvertCategory3;
		private System.Windows.Forms.CheckBox XChkNumericWide;
		private System.Windows.Forms.CheckBox XChkNumericHalf;
		private System.Windows.Forms.CheckBox XChkRomaji;
		private System.Windows.Forms.CheckBox XChkKatakana;
		private System.Windows.Forms.Panel XPnlCategory4;
		private System.Windows.Forms.CheckBox XChkTelNumber;
		private System.Windows.Forms.CheckBox XChkUrl;
		private System.Windows.Forms.Label XLblConvertCategory4;
		/// <summary>
		/// Handed to CClsSystem.SetCaption for each direct child control in LayoutForm.
		/// </summary>
		private System.Windows.Forms.ToolTip XTipOption;
		private System.Windows.Forms.CheckBox XChkNumericValue;
		private System.Windows.Forms.CheckBox XChkKanji;
		/// <summary>
		/// Created first in InitializeComponent so the tooltip can be added to it.
		/// </summary>
		private IContainer components;

		/// <summary>
		/// The positions set here are starting values. LayoutForm recomputes the Top of controls
		/// and the Left of labels from their sizes and margins. All and AlphaNumeric are wired to
		/// Category1, the scripts and digit widths to Category2, and the special uses to Category3.
		/// </summary>
		private void InitializeComponent()
		{
			//メモ: 以下のプロシージャは、コンポーネント デザイナで必要です。
			//コンポーネント デザイナを使用して変更してください。 
			//コード エディタは使用しないでください。
			this.components = new System.ComponentModel.Container();
			this.XLblConvertOption = new System.Windows.Forms.Label();
			this.XPnlCategory1 = new System.Windows.Forms.Panel();
			this.XChkAlphaNumeric = new System.Windows.Forms.CheckBox();
			this.XLblConvertCategory2 = new System.Windows.Forms.Label();
			this.XChkAll = new System.Windows.Forms.CheckBox();
			this.XLblConvertCategory1 = new System.Windows.Forms.Label();
			this.XObjLine = new System.Windows.Forms.Panel();
			this.XPnlCategory3 = new System.Windows.Forms.Panel();
			this.XChkKanji = new System.Windows.Forms.CheckBox();
			this.XChkNumericWide = new System.Windows.Forms.CheckBox();
			this.XChkNumericHalf = new System.Windows.Forms.CheckBox();
			this.XChkRomaji = new System.Windows.Forms.CheckBox();
			this.XChkKatakana = new System.Windows.Forms.CheckBox();
			this.XChkHiragana = new System.Windows.Forms.CheckBox();
			this.XLblConvertCategory3 = new System.Windows.Forms.Label();
			this.XPnlCategory4 = new System.Windows.Forms.Panel();
			this.XChkNumericValue = new System.Windows.Forms.CheckBox();
			this.XChkTelNumber = new System.Windows.Forms.CheckBox();
			this.XChkUrl = new System.Windows.Forms.CheckBox();
			this.XLblConvertCategory4 = new System.Windows.Forms.Label();
			this.XTipOption = new System.Windows.Forms.ToolTip(this.components);
			this.XPnlCategory1.SuspendLayout();
			this.XPnlCategory3.SuspendLayout();
			this.XPnlCategory4.SuspendLayout();
			this.SuspendLayout();
			//
			//XLblConvertOption
			//
			this.XLblConvertOption.AutoSize = true;
			this.XLblConvertOption.Location = new System.Drawing.Point(12, 12);
			this.XLblConvertOption.Margin = new System.Windows.Forms.Padding(3);
			this.XLblConvertOption.Name = "XLblConvertOption";
			this.XLblConvertOption.Size = new System.Drawing.Size(180, 12);
			this.XLblConvertOption.TabIndex = 0;
			this.XLblConvertOption.Tag = "MultiRecog_ConvertOption";
			this.XLblConvertOption.Text = "変換する文字種類を選択してください";
			//
			//XPnlCategory1
			//
			this.XPnlCategory1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.XPnlCategory1.Controls.Add(this.XChkAlphaNumeric);
			this.XPnlCategory1.Controls.Add(this.XLblConvertCategory2);
			this.XPnlCategory1.Controls.Add(this.XChkAll);
			this.XPnlCategory1.Controls.Add(this.XLblConvertCategory1);
			this.XPnlCategory1.Controls.Add(this.XObjLine);
			this.XPnlCategory1.Location = new System.Drawing.Point(12, 30);
			this.XPnlCategory1.Margin = new System.Windows.Forms.Padding(12, 3, 12, 3);
			this.XPnlCategory1.Name = "XPnlCategory1";
			this.XPnlCategory1.Size = new System.Drawing.Size(468, 60);
			this.XPnlCategory1.TabIndex = 1;
			//
			//XChkAlphaNumeric
			//
			this.XChkAlphaNumeric.AutoSize = true;
			this.XChkAlphaNumeric.Location = new System.Drawing.Point(250, 30);
			this.XChkAlphaNumeric.Margin = new System.Windows.Forms.Padding(12, 12, 12, 3);
			this.XChkAlphaNumeric.Name = "XChkAlphaNumeric";
			this.XChkAlphaNumeric.Size = new System.Drawing.Size(96, 16);
			this.XChkAlphaNumeric.TabIndex = 4;
			this.XChkAlphaNumeric.Tag = "MultiRecog_AlphaNumeric";
			this.XChkAlphaNumeric.Text = "英数字（全種）";
			this.XChkAlphaNumeric.UseVisualStyleBackColor = true;
			this.XChkAlphaNumeric.CheckedChanged += new System.EventHandler(this.Category1_CheckedChanged);
			//
			//XLblConvertCategory2
			//
			this.XLblConvertCategory2.AutoSize = true;
			this.XLblConvertCategory2.Location = new System.Drawing.Point(320, 3);
			this.XLblConvertCategory2.Margin = new System.Windows.Forms.Padding(3);
			this.XLblConvertCategory2.Name = "XLblConvertCategory2";
			this.XLblConvertCategory2.Size = new System.Drawing.Size(53, 12);
			this.XLblConvertCategory2.TabIndex = 3;
			this.XLblConvertCategory2.Tag = "MultiRecog_ConvertCategory2";
			this.XLblConvertCategory2.Text = "英語変換";
			//
			//XChkAll
			//
			this.XChkAll.AutoSize = true;
			this.XChkAll.Location = new System.Drawing.Point(12, 30);
			this.XChkAll.Margin = new System.Windows.Forms.Padding(12, 12, 12, 3);
			this.XChkAll.Name = "XChkAll";
			this.XChkAll.Size = new System.Drawing.Size(180, 16);
			this.XChkAll.TabIndex = 2;
			this.XChkAll.Tag = "MultiRecog_All";
			this.XChkAll.Text = "日本語（全種）＋英数字（全種）";
			this.XChkAll.UseVisualStyleBackColor = true;
			this.XChkAll.CheckedChanged += new System.EventHandler(this.Category1_CheckedChanged);
			//
			//XLblConvertCategory1
			//
			this.XLblConvertCategory1.AutoSize = true;
			this.XLblConvertCategory1.Location = new System.Drawing.Point(70, 3);
			this.XLblConvertCategory1.Margin = new System.Windows.Forms.Padding(3);
			this.XLblConvertCategory1.Name = "XLblConvertCategory1";
			this.XLblConvertCategory1.Size = new System.Drawing.Size(65, 12);
			this.XLblConvertCategory1.TabIndex = 1;
			this.XLblConvertCategory1.Tag = "MultiRecog_ConvertCategory1";
			this.XLblConvertCategory1.Text = "日本語変換";
			//
			//XObjLine
			//
			this.XObjLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.XObjLine.Location = new System.Drawing.Point(234, 3);
			this.XObjLine.Name = "XObjLine";
			this.XObjLine.Size = new System.Drawing.Size(1, 53);
			this.XObjLine.TabIndex = 0;
			//
			//XPnlCategory3
			//
			this.XPnlCategory3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.XPnlCategory3.Controls.Add(this.XChkKanji);
			this.XPnlCategory3.Controls.Add(this.XChkNumericWide);
			this.XPnlCategory3.Controls.Add(this.XChkNumericHalf);
			this.XPnlCategory3.Controls.Add(this.XChkRomaji);
			this.XPnlCategory3.Controls.Add(this.XChkKatakana);
			this.XPnlCategory3.Controls.Add(this.XChkHiragana);
			this.XPnlCategory3.Controls.Add(this.XLblConvertCategory3);
			this.XPnlCategory3.Location = new System.Drawing.Point(12, 96);
			this.XPnlCategory3.Name = "XPnlCategory3";
			this.XPnlCategory3.Size = new System.Drawing.Size(468, 95);
			this.XPnlCategory3.TabIndex = 2;
			//
			//XChkKanji
			//
			this.XChkKanji.AutoSize = true;
			this.XChkKanji.Location = new System.Drawing.Point(12, 30);
			this.XChkKanji.Margin = new System.Windows.Forms.Padding(12, 12, 12, 0);
			this.XChkKanji.Name = "XChkKanji";
			this.XChkKanji.Size = new System.Drawing.Size(84, 16);
			this.XChkKanji.TabIndex = 1;
			this.XChkKanji.Tag = "MultiRecog_Kanji";
			this.XChkKanji.Text = "漢字（全角）";
			this.XChkKanji.UseVisualStyleBackColor = true;
			this.XChkKanji.CheckedChanged += new System.EventHandler(this.Category2_CheckedChanged);
			//
			//XChkNumericWide
			//
			this.XChkNumericWide.AutoSize = true;
			this.XChkNumericWide.Location = new System.Drawing.Point(134, 74);
			this.XChkNumericWide.Margin = new System.Windows.Forms.Padding(12, 0, 12, 3);
			this.XChkNumericWide.Name = "XChkNumericWide";
			this.XChkNumericWide.Size = new System.Drawing.Size(72, 16);
			this.XChkNumericWide.TabIndex = 6;
			this.XChkNumericWide.Tag = "MultiRecog_NumericWide";
			this.XChkNumericWide.Text = "全角数字";
			this.XChkNumericWide.UseVisualStyleBackColor = true;
			this.XChkNumericWide.CheckedChanged += new System.EventHandler(this.Category2_CheckedChanged);
			//
			//XChkNumericHalf
			//
			this.XChkNumericHalf.AutoSize = true;
			this.XChkNumericHalf.Location = new System.Drawing.Point(134, 52);
			this.XChkNumericHalf.Margin = new System.Windows.Forms.Padding(12, 0, 12, 0);
			this.XChkNumericHalf.Name = "XChkNumericHalf";
			this.XChkNumericHalf.Size = new System.Drawing.Size(72, 16);
			this.XChkNumericHalf.TabIndex = 5;
			this.XChkNumericHalf.Tag = "MultiRecog_NumericHalf";
			this.XChkNumericHalf.Text = "半角数字";
			this.XChkNumericHalf.UseVisualStyleBackColor = true;
			this.XChkNumericHalf.CheckedChanged += new System.EventHandler(this.Category2_CheckedChanged);
			//
			//XChkRomaji
			//
			this.XChkRomaji.AutoSize = true;
			this.XChkRomaji.Location = new System.Drawing.Point(134, 30);
			this.XChkRomaji.Margin = new System.Windows.Forms.Padding(12, 12, 12, 0);
			this.XChkRomaji.Name = "XChkRomaji";
			this.XChkRomaji.Size = new System.Drawing.Size(196, 16);
			this.XChkRomaji.TabIndex = 4;
			this.XChkRomaji.Tag = "MultiRecog_Romaji";
			this.XChkRomaji.Text = "ローマ字（半角英字・記号・句読点）";
			this.XChkRomaji.UseVisualStyleBackColor = true;
			this.XChkRomaji.CheckedChanged += new System.EventHandler(this.Category2_CheckedChanged);
			//
			//XChkKatakana
			//
			this.XChkKatakana.AutoSize = true;
			this.XChkKatakana.Location = new System.Drawing.Point(12, 74);
			this.XChkKatakana.Margin = new System.Windows.Forms.Padding(12, 0, 12, 3);
			this.XChkKatakana.Name = "XChkKatakana";
			this.XChkKatakana.Size = new System.Drawing.Size(96, 16);
			this.XChkKatakana.TabIndex = 3;
			this.XChkKatakana.Tag = "MultiRecog_Katakana";
			this.XChkKatakana.Text = "カタカナ（全角）";
			this.XChkKatakana.UseVisualStyleBackColor = true;
			this.XChkKatakana.CheckedChanged += new System.EventHandler(this.Category2_CheckedChanged);
			//
			//XChkHiragana
			//
			this.XChkHiragana.AutoSize = true;
			this.XChkHiragana.Location = new System.Drawing.Point(12, 52);
			this.XChkHiragana.Margin = new System.Windows.Forms.Padding(12, 0, 12, 0);
			this.XChkHiragana.Name = "XChkHiragana";
			this.XChkHiragana.Size = new System.Drawing.Size(98, 16);
			this.XChkHiragana.TabIndex = 2;
			this.XChkHiragana.Tag = "MultiRecog_Hiragana";
			this.XChkHiragana.Text = "ひらがな（全角）";
			this.XChkHiragana.UseVisualStyleBackColor = true;
			this.XChkHiragana.CheckedChanged += new System.EventHandler(this.Category2_CheckedChanged);
			//
			//XLblConvertCategory3
			//
			this.XLblConvertCategory3.AutoSize = true;
			this.XLblConvertCategory3.Location = new System.Drawing.Point(6, 3);
			this.XLblConvertCategory3.Margin = new System.Windows.Forms.Padding(3);
			this.XLblConvertCategory3.Name = "XLblConvertCategory3";
			this.XLblConvertCategory3.Size = new System.Drawing.Size(168, 12);
			this.XLblConvertCategory3.TabIndex = 0;
			this.XLblConvertCategory3.Tag = "MultiRecog_ConvertCategory3";
			this.XLblConvertCategory3.Text = "組み合わせ選択（複数選択可能）";
			//
			//XPnlCategory4
			//
			this.XPnlCategory4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.XPnlCategory4.Controls.Add(this.XChkNumericValue);
			this.XPnlCategory4.Controls.Add(this.XChkTelNumber);
			this.XPnlCategory4.Controls.Add(this.XChkUrl);
			this.XPnlCategory4.Controls.Add(this.XLblConvertCategory4);
			this.XPnlCategory4.Location = new System.Drawing.Point(12, 197);
			this.XPnlCategory4.Name = "XPnlCategory4";
			this.XPnlCategory4.Size = new System.Drawing.Size(468, 90);
			this.XPnlCategory4.TabIndex = 3;
			//
			//XChkNumericValue
			//
			this.XChkNumericValue.AutoSize = true;
			this.XChkNumericValue.Location = new System.Drawing.Point(12, 30);
			this.XChkNumericValue.Margin = new System.Windows.Forms.Padding(12, 12, 12, 0);
			this.XChkNumericValue.Name = "XChkNumericValue";
			this.XChkNumericValue.Size = new System.Drawing.Size(48, 16);
			this.XChkNumericValue.TabIndex = 1;
			this.XChkNumericValue.Tag = "MultiRecog_NumericValue";
			this.XChkNumericValue.Text = "数値";
			this.XChkNumericValue.UseVisualStyleBackColor = true;
			this.XChkNumericValue.CheckedChanged += new System.EventHandler(this.Category3_CheckedChanged);
			//
			//XChkTelNumber
			//
			this.XChkTelNumber.AutoSize = true;
			this.XChkTelNumber.Location = new System.Drawing.Point(12, 68);
			this.XChkTelNumber.Margin = new System.Windows.Forms.Padding(12, 0, 12, 3);
			this.XChkTelNumber.Name = "XChkTelNumber";
			this.XChkTelNumber.Size = new System.Drawing.Size(204, 16);
			this.XChkTelNumber.TabIndex = 3;
			this.XChkTelNumber.Tag = "MultiRecog_TelNumber";
			this.XChkTelNumber.Text = "電話番号（半角数字・括弧・ハイフン）";
			this.XChkTelNumber.UseVisualStyleBackColor = true;
			this.XChkTelNumber.CheckedChanged += new System.EventHandler(this.Category3_CheckedChanged);
			//
			//XChkUrl
			//
			this.XChkUrl.AutoSize = true;
			this.XChkUrl.Location = new System.Drawing.Point(12, 49);
			this.XChkUrl.Margin = new System.Windows.Forms.Padding(12, 0, 12, 0);
			this.XChkUrl.Name = "XChkUrl";
			this.XChkUrl.Size = new System.Drawing.Size(301, 16);
			this.XChkUrl.TabIndex = 2;
			this.XChkUrl.Tag = "MultiRecog_Url";
			this.XChkUrl.Text = "メール/Webアドレス（半角英字・半角数字・記号・句読点）";
			this.XChkUrl.UseVisualStyleBackColor = true;
			this.XChkUrl.CheckedChanged += new System.EventHandler(this.Category3_CheckedChanged);
			//
			//XLblConvertCategory4
			//
			this.XLblConvertCategory4.AutoSize = true;
			this.XLblConvertCategory4.Location = new System.Drawing.Point(6, 3);
			this.XLblConvertCategory4.Margin = new System.Windows.Forms.Padding(3);
			this.XLblConvertCategory4.Name = "XLblConvertCategory4";
			this.XLblConvertCategory4.Size = new System.Drawing.Size(77, 12);
			this.XLblConvertCategory4.TabIndex = 0;
			this.XLblConvertCategory4.Tag = "MultiRecog_ConvertCategory4";
			this.XLblConvertCategory4.Text = "特殊用途選択";
			//
			//CPnlMultiRecogOption
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 12f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.Controls.Add(this.XPnlCategory4);
			this.Controls.Add(this.XPnlCategory3);
			this.Controls.Add(this.XPnlCategory1);
			this.Controls.Add(this.XLblConvertOption);
			this.Name = "CPnlMultiRecogOption";
			this.Size = new System.Drawing.Size(492, 291);
			this.FontChanged += new System.EventHandler(this.CPnlMultiRecogOption_FontChanged);
			this.XPnlCategory1.ResumeLayout(false);
			this.XPnlCategory1.PerformLayout();
			this.XPnlCategory3.ResumeLayout(false);
			this.XPnlCategory3.PerformLayout();
			this.XPnlCategory4.ResumeLayout(false);
			this.XPnlCategory4.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		#endregion

	}
}
