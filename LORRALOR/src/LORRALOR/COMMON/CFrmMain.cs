/*
 * Builds the main MDI window shell. The constructor runs the designer setup, switches to the
 * system default font, then fills every menu caption and the PDF open dialog's title and filter
 * with text that CClsCaption.GetCaption looks up by key. Most menu and drag handlers are empty
 * virtual methods, so a derived form supplies file, edit, option and drop behaviour by overriding
 * them. This class itself handles page setup, preview, help, About, exit and child-window
 * arrangement. Closing depends on the public NeedCheckClosing flag, and help depends on
 * HelpNamespace naming an existing help file.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
	/// <summary>
	/// ﾌﾟﾛｼﾞｪｸﾄのﾒｲﾝﾌｫｰﾑです。
	/// </summary>
	/// <remarks>
	/// ･[解説・使用方法]
	/// ﾌｫｰﾑそのものの目的はﾌﾟﾛｼﾞｪｸﾄの全てに関係するのでｸﾗｽの記述を省く。
	/// </remarks>
	public partial class CFrmMain : Form
	{
		// ***********************************************************************************
		//                                 宣  言  部
		// ***********************************************************************************

		// Ⅰﾌﾟﾛﾊﾟﾃｨ宣言部
		// Ⅱ関数宣言部(ｲﾍﾞﾝﾄﾌﾟﾛｼｰｼﾞｬ)
		// Ⅲﾌﾟﾗｲﾍﾞｰﾄｸﾞﾛｰﾊﾞﾙ変数宣言部
		// Ⅳﾌﾟﾗｲﾍﾞｰﾄｸﾞﾛｰﾊﾞﾙ定数宣言部
		// Ⅴﾌﾟﾞﾛｯｸｸﾞﾛｰﾊﾞﾙ変数宣言部
		// Ⅵﾌﾞﾛｯｸｸﾞﾛｰﾊﾞﾙ定数宣言部

		// ***********************************************************************************
		//                              Ⅰﾌﾟﾛﾊﾟﾃｨ宣言部(開始)
		// ***********************************************************************************  

		// ﾍﾙﾌﾟでﾌｫｰﾑｷｰﾜｰﾄﾞを見る場合のﾈｰﾑｽﾍﾟｰｽ
		public string HelpNamespace = "";

		// blnBtn()ﾏｳｽﾎﾞﾀﾝの状態<ｸﾞﾛｰﾊﾞﾙ変数>
		public MouseButtons MouseButtonsStatus;

		// initCmdLine()ｺﾏﾝﾄﾞﾗｲﾝ<ｸﾞﾛｰﾊﾞﾙ変数>
		public string[] Args = new string[0];

		// fncStaticCheck()ﾌｧｲﾙ保存確認ﾀｲﾄﾙ配列<ｸﾞﾛｰﾊﾞﾙ定数>
		private string CheckClosingDialogCaption = "CheckClosingDialogCaption";

		// fncStaticCheck()ﾌｧｲﾙ保存確認ﾒｯｾｰｼﾞ配列<ｸﾞﾛｰﾊﾞﾙ定数>
		private string CheckClosingDialogMessage = "CheckClosingDialogMessage";


		// ﾌｧｲﾙｵｰﾌﾟﾝ<ｸﾞﾛｰﾊﾞﾙ定数>
		private string OpenPdfFileDialogCaption = "OpenPdfFileDialogCaption";

		// ﾌｧｲﾙｵｰﾌﾟﾝ<ｸﾞﾛｰﾊﾞﾙ定数>
		private string OpenPdfFileDialogFilter = "OpenPdfFileDialogFilter";


		// blnBtnClosing()ﾌｧｲﾙ保存を確認する場合True<ｸﾞﾛｰﾊﾞﾙ変数>
		public bool NeedCheckClosing;

		// ***********************************************************************************
		//                             Ⅰﾌﾟﾛﾊﾟﾃｨ宣言部(終了)
		// ***********************************************************************************

		// ***********************************************************************************
		//                             Ⅱ関数宣言部(ｲﾍﾞﾝﾄﾌﾟﾛｼｰｼﾞｬ)(開始)
		// ***********************************************************************************


		// ********************************
		//       初期化、解放、閉じる
		// ********************************
		/// <summary>
		/// このﾌｫｰﾑを初期化し、メニューの表示文字列の初期化なども行います
		/// </summary>
		/// <remarks></remarks>
		public CFrmMain()
			: base()
		{
			//この呼び出しはﾃﾞｻﾞｲﾅで必要です。
			InitializeComponent();

			//InitializeComponent() を初期化処理の後に追加します。

			Font = System.Drawing.SystemFonts.DefaultFont;

			// Each item's designer Tag string (for example "MENU_File") is the lookup key, so
			// these assignments must run after InitializeComponent has set the Tags; changing a
			// Tag changes which caption is fetched.
			XMnuFile.Text = CClsCaption.GetCaption(XMnuFile.Tag);
			XMnuCreate.Text = CClsCaption.GetCaption(XMnuCreate.Tag);
			XMnuOpen.Text = CClsCaption.GetCaption(XMnuOpen.Tag);
			XMnuSave.Text = CClsCaption.GetCaption(XMnuSave.Tag);
			XMnuSaveAs.Text = CClsCaption.GetCaption(XMnuSaveAs.Tag);
			XMnuSaveAll.Text = CClsCaption.GetCaption(XMnuSaveAll.Tag);
			XMnuPageSetup.Text = CClsCaption.GetCaption(XMnuPageSetup.Tag);
			XMnuPrint.Text = CClsCaption.GetCaption(XMnuPrint.Tag);
			XMnuPreview.Text = CClsCaption.GetCaption(XMnuPreview.Tag);
			XMnuExit.Text = CClsCaption.GetCaption(XMnuExit.Tag);

			XMnuEdit.Text = CClsCaption.GetCaption(XMnuEdit.Tag);
			XMnuUndo.Text = CClsCaption.GetCaption(XMnuUndo.Tag);
			XMnuRedo.Text = CClsCaption.GetCaption(XMnuRedo.Tag);
			XMnuCut.Text = CClsCaption.GetCaption(XMnuCut.Tag);
			XMnuCopy.Text = CClsCaption.GetCaption(XMnuCopy.Tag);
			XMnuPaste.Text = CClsCaption.GetCaption(XMnuPaste.Tag);
			XMnuDelete.Text = CClsCaption.GetCaption(XMnuDelete.Tag);
			XMnuSelectAll.Text = CClsCaption.GetCaption(XMnuSelectAll.Tag);

			XMnuTool.Text = CClsCaption.GetCaption(XMnuTool.Tag);
			XMnuOption.Text = CClsCaption.GetCaption(XMnuOption.Tag);

			XMnuWindow.Text = CClsCaption.GetCaption(XMnuWindow.Tag);
			XMnuAdjust.Text = CClsCaption.GetCaption(XMnuAdjust.Tag);
			// Horizontal, Vertical and Cascade get captions even though the designer starts them
			// hidden, so a derived form that later sets Visible to true shows the looked-up text.
			XMnuHorizontal.Text = CClsCaption.GetCaption(XMnuHorizontal.Tag);
			XMnuVertical.Text = CClsCaption.GetCaption(XMnuVertical.Tag);
			XMnuCascade.Text = CClsCaption.GetCaption(XMnuCascade.Tag);

			XMnuHelp.Text = CClsCaption.GetCaption(XMnuHelp.Tag);
			XMnuHelpContents.Text = CClsCaption.GetCaption(XMnuHelpContents.Tag);
			XMnuHelpIndex.Text = CClsCaption.GetCaption(XMnuHelpIndex.Tag);
			XMnuHelpSearch.Text = CClsCaption.GetCaption(XMnuHelpSearch.Tag);
			XMnuAbout.Text = CClsCaption.GetCaption(XMnuAbout.Tag);

			// The dialog keys come from the private string fields rather than from Tags; each
			// field's value is the key name itself.
			XDlgPdfOpen.Title = CClsCaption.GetCaption(OpenPdfFileDialogCaption);
			XDlgPdfOpen.Filter = CClsCaption.GetCaption(OpenPdfFileDialogFilter);
		}

		/// <summary>
		/// このﾌｫｰﾑの閉じるﾌｫｰﾑ処理
		/// </summary>
		/// <remarks>
		/// ｲﾍﾞﾝﾄﾌﾟﾛｼｰｼﾞｬ
		/// </remarks>
		private void CFrmBase_FormClosing(object sender, FormClosingEventArgs e)
		{
			// ユーザーによる終了操作で、保存確認が必要な場合
			if ((e.CloseReason == CloseReason.UserClosing) && NeedCheckClosing) {
				// Button2 (No) is the default, so pressing Enter keeps the form open. Closes
				// raised by Application.Exit or Windows shutdown carry a different CloseReason and
				// skip the prompt altogether.
				DialogResult blnRes = MessageBox.Show(this, CClsCaption.GetCaption(CheckClosingDialogMessage), CClsCaption.GetCaption(CheckClosingDialogCaption), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
				// Any answer but Yes cancels the close; NeedCheckClosing is not reset here, so the
				// next user close asks again.
				e.Cancel = (blnRes != DialogResult.Yes);
			}
		}

		/// <summary>
		/// ﾌｫｰﾑ表示時にﾌｫｰﾑの状態を設定します
		/// </summary>
		/// <remarks>
		/// ｲﾍﾞﾝﾄﾌﾟﾛｼｰｼﾞｬ
		/// 2008.09.03  Ver2.0.1 Patch2  CFrmBase_Shown
		/// </remarks>
		public virtual void CFrmBase_Shown(object sender, EventArgs e)
		{
			//ﾃﾞﾊﾞｯｸﾞﾓｰﾄﾞの状態ならﾌｫｰﾑのﾀｲﾄﾙに追加表示
			if (CClsSysInfo.DebugMode) {
				// Appended to whatever title is already set; Shown fires only the first time the
				// form is displayed, so the suffix is added once, and an override that skips the
				// base call loses it.
				this.Text += "DEBUG MODE";
			}
		}


		/// <summary>
		/// ﾌｧｲﾙの新規作成を行います
		/// </summary>
		/// <remarks>メインﾌｫｰﾑ以外では実際の処理はしない。</remarks>
		public virtual void XMnuCreate_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙを開きます
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuOpen_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙを保存します
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuSave_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙに名前を付けて保存します
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuSaveAs_Click(object sender, EventArgs e)
		{
		}


		/// <summary>
		/// すべてのﾌｧｲﾙを保存します
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuSaveAll_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// PageSetupDialog.ShowDialog throws unless its Document, PageSettings or PrinterSettings
		/// is set, and the designer sets none of them, so a derived form must assign one; otherwise
		/// the exception is swallowed and nothing appears.
		/// </summary>
		public virtual void XMnuPageSetup_Click(object sender, EventArgs e)
		{
			try {
				XDlgPageSetup.ShowDialog(this);
			} catch (Exception) {
				//NOP
			}
		}

		public virtual void XMnuPreview_Click(object sender, EventArgs e)
		{
			try {
				// The position and size of the preview dialog are matched to the main form before
				// it is shown.
				XDlgPreview.Location = Location;
				XDlgPreview.Size = Size;
				// The preview opens modally with this form as owner; any failure is swallowed,
				// leaving the main form running with no message.
				XDlgPreview.ShowDialog(this);
			} catch (Exception) {
				//NOP
			}
		}

		/// <summary>
		/// このﾌｫｰﾑを閉じ、親ﾌｫｰﾑが本ﾌｫｰﾑであればとじます
		/// </summary>
		/// <remarks></remarks>
		private void XMnuExit_Click(object sender, EventArgs e)
		{
			// Close raises FormClosing with CloseReason.UserClosing, so the Exit menu goes through
			// the same save confirmation as the title-bar close button.
			Close();
		}


		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuUndo_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuRedo_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuCut_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuCopy_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuPaste_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuDelete_Click(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// ﾌｧｲﾙの編集を行います
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuSelectAll_Click(object sender, EventArgs e)
		{
		}



		/// <summary>
		/// [option]ﾒﾆｭｰの処理
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuOption_Click(object sender, EventArgs e)
		{
		}


		/// <summary>
		/// ﾌﾟﾛｼﾞｪｸﾄﾍﾙﾌﾟの目次を表示の依頼
		/// </summary>
		/// <remarks></remarks>
		private void XMnuHelpContents_Click(object sender, EventArgs e)
		{
			// The three help items share ShowHelp and differ only in the HelpNavigator they pass:
			// table of contents, index or search.
			ShowHelp(HelpNavigator.TableOfContents);
		}

		/// <summary>
		/// ﾌﾟﾛｼﾞｪｸﾄﾍﾙﾌﾟのｲﾝﾃﾞｯｸｽを表示の依頼
		/// </summary>
		/// <remarks></remarks>
		private void XMnuHelpIndex_Click(object sender, EventArgs e)
		{
			ShowHelp(HelpNavigator.Index);
		}
		/// <summary>
		/// ﾌﾟﾛｼﾞｪｸﾄﾍﾙﾌﾟの検索の依頼
		/// </summary>
		/// <remarks></remarks>
		private void XMnuHelpSearch_Click(object sender, EventArgs e)
		{
			ShowHelp(HelpNavigator.Find);
		}

		/// <summary>
		///         [About]ﾌｫｰﾑを表示します
		/// </summary>
		/// <remarks></remarks>
		public virtual void XMnuAbout_Click(object sender, EventArgs e)
		{
			// A new About dialog is created for each click and disposed once the modal call
			// returns; GC.Collect then forces a full collection.
			CDlgAbout frmAbout = new CDlgAbout();
			frmAbout.ShowDialog(this);
			frmAbout.Dispose();
			frmAbout = null;
			GC.Collect();
		}

		/// <summary>
		/// 引数で指定された形式でヘルプを表示する
		/// </summary>
		/// <remarks>2008.09.25 Ver2.0.1 Patch3修正</remarks>
		private void ShowHelp(HelpNavigator navi)
		{
			// blnShown stays false in two cases: when HelpNamespace names no existing file, and
			// when Help.ShowHelp throws. Both cases lead to the same error message below.
			bool blnShown = false;
			if (File.Exists(HelpNamespace)) {
				try {
					Help.ShowHelp(this, HelpNamespace, navi);
					blnShown = true;
				} catch (Exception) {
					blnShown = false;
				}
			}
			if (!blnShown) {
				// The message text is looked up under the key "ERROR_Help", and the form's current
				// title, including any debug suffix, is passed as the third argument.
				CClsShowMessage.ShowError(this, CClsCaption.GetCaption("ERROR_Help"), this.Text);
			}
		}


		/// <summary>
		/// Both drag handlers are empty here, and the designer never sets AllowDrop, which defaults
		/// to false; a derived form must enable it and override these for dropped data to be
		/// handled.
		/// </summary>
		public virtual void CFrmMain_DragEnter(object sender, DragEventArgs e)
		{
		}

		public virtual void CFrmMain_DragDrop(object sender, DragEventArgs e)
		{
		}



		/// <summary>
		/// 子ﾌｫｰﾑﾍﾟｲﾝを横に並べに表示
		/// </summary>
		public virtual void XMnuHorizontal_Click(object sender, EventArgs e)
		{
			// MdiLayout.TileVertical places the child windows side by side, which is the
			// arrangement this horizontal item gives; the IsMdiContainer check makes the call a
			// no-op if a derived form turns MDI off.
			if (IsMdiContainer) {
				LayoutMdi(MdiLayout.TileVertical);
			}
		}

		/// <summary>
		/// 子ﾌｫｰﾑﾍﾟｲﾝをたてに並べに表示
		/// </summary>
		public virtual void XMnuVertical_Click(object sender, EventArgs e)
		{
			if (IsMdiContainer) {
				// TileHorizontal stacks the child windows one above another, which is the
				// arrangement for the vertical item.
				LayoutMdi(MdiLayout.TileHorizontal);
			}
		}

		/// <summary>
		/// 子ﾌｫｰﾑﾍﾟｲﾝをｶｽｹｰﾄﾞ表示
		/// </summary>
		public virtual void XMnuCuscade_Click(object sender, EventArgs e)
		{
			if (IsMdiContainer) {
				// This handler is the one the designer wires to XMnuCascade's Click event, despite
				// the spelling of its name.
				LayoutMdi(MdiLayout.Cascade);
			}
		}

		private void CFrmMain_CursorChanged(object sender, EventArgs e)
		{
			// Status text is cleared only when the cursor is set back to Cursors.Default, so text
			// written while a wait or other cursor was showing disappears once it is restored;
			// switching to any other cursor leaves the text alone.
			if (Cursor == Cursors.Default) {
				XStaStatus.Text = "";
			}
		}

	}
}
