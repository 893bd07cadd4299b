using System;
using System.Drawing;
using System.Windows.Forms;

namespace LORRALOR.COMMON {
	/// <summary>
	/// 項目データ付加ダイアログ
	/// </summary>
	public class XDlgItemData : Form
	{
		/// <summary>
		/// コントロールのマウス座標
		/// </summary>
		private Point    m_MousePos  = Point.Empty;	// コントロールのマウス座標

		/// <summary>
		/// 接頭語の管理
		/// </summary>
		private String   m_Prefix;	// 接頭語の管理

		/// <summary>
		/// 項目データクラス
		/// </summary>
		private LORRALORItemData m_ItemData;	// 項目データクラス

		/// <summary>
		/// 手書き文字認識項目
		/// </summary>
		private CClsMultiRecogItem MRC = new CClsMultiRecogItem();	// 手書き文字認識項目

		/// <summary>
		/// 選択項目
		/// </summary>
		private CClsSelectionItem  SEL = new CClsSelectionItem();	// 選択項目

		/// <summary>
		/// マルチ イメージ アイテム クラス
		/// </summary>
		private CClsFreeHandItem   IMG = new CClsFreeHandItem();	// マルチ イメージ アイテム クラス

		/// <summary>
		/// 項目データ付加ダイアログクラス
		/// </summary>
		public XDlgItemData() {
			InitializeComponent();
			this.Font				 	   = SystemFonts.DefaultFont;
			foreach(Control ctl in this.Controls) {
				CClsSystem.SetCaption(ctl, XTipItemData);
			}
			FormatFormLayout();
			m_MousePos					   = Point.Empty;
			m_ItemData					   = new LORRALORItemData();
		}

		/// <summary>
		/// 項目データ設定ダイアログフォントが変更されたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">イベント</param>
		private void XDlgItemData_FontChanged(Object sender, EventArgs e) {
			FormatFormLayout();
		}

		/// <summary>
		/// 表示位置の整形
		/// </summary>
		private void FormatFormLayout(){
			//項目名の一番長いラベルを探す
			Int32 posx = 0;
			foreach(Label lbl in new  Label[]{XLblItemRange, XLblItemName, XLblItemType, XLblItemOption, XLblItemValue}) {
				if (posx < lbl.Width) {
					posx = lbl.Width;
				}
			}
			posx += XLblItemRange.Left;

			//ラベルとテキストボックスの位置をあわせる
			XLblItemLeft.Left  = posx + XLblItemValue.Margin.Left;
			XTxtItemLeft.Left  = XLblItemLeft.Right  + XLblItemValue.Margin.Left;
			XLblItemTop.Left   = XTxtItemLeft.Right  + XLblItemValue.Margin.Left;
			XTxtItemTop.Left   = XLblItemTop.Right   + XLblItemValue.Margin.Left;
			XLblItemRight.Left = XTxtItemTop.Right   + XLblItemValue.Margin.Left;
			XTxtItemRight.Left = XLblItemRight.Right + XLblItemValue.Margin.Left;
			XLblItemBottom.Left= XTxtItemRight.Right + XLblItemValue.Margin.Left;
			XTxtItemBottom.Left= XLblItemBottom.Right+ XLblItemValue.Margin.Left;
			ClientSize = new Size(XTxtItemBottom.Right + XLblItemRange.Left, ClientSize.Height);

			XBtnAddPrefix.Left = posx + XLblItemValue.Margin.Left;
			XTxtItemName.Left  = XBtnAddPrefix.Right + XLblItemValue.Margin.Left;
			XTxtItemName.Width = ClientSize.Width - XLblItemName.Left - XTxtItemName.Left;

			XLstItemType.Left  = posx + XLblItemValue.Margin.Left;

			XTxtItemValue.Left = posx + XLblItemValue.Margin.Left;
			XTxtItemValue.Width= ClientSize.Width - XLblItemValue.Left - XTxtItemValue.Left;
			posx              -= XLblItemRange.Left;

			XLstSingleRecogConvertType.Left     = posx  + XLblItemValue.Margin.Left            ;
			XLblSingleRecogCharCountH.Left      = XLstSingleRecogConvertType.Right + XLblItemValue.Margin.Left ;
			XTxtSingleRecogCharCountH.Left      = XLblSingleRecogCharCountH.Right  + XLblItemValue.Margin.Left ;
			XLblSingleRecogCharCountUnitH.Left  = XTxtSingleRecogCharCountH.Right  + XLblItemValue.Margin.Left ;
			XLblSingleRecogCharCountV.Left      = XLblSingleRecogCharCountUnitH.Right     + XLblItemValue.Margin.Left ;
			XTxtSingleRecogCharCountV.Left      = XLblSingleRecogCharCountV.Right  + XLblItemValue.Margin.Left ;
			XLblSingleRecogCharCountUnitV.Left  = XTxtSingleRecogCharCountV.Right  + XLblItemValue.Margin.Left ;

			XPnlMultiRecogOption.Top            = XPnlSingleRecogOption.Top;
			XLstMultiRecogConvertType.Left      = posx  + XLblItemValue.Margin.Left            ;
			XPnlSelectionOption.Top             = XPnlSingleRecogOption.Top;
			XLstSelType.Left                    = posx  + XLblItemValue.Margin.Left            ;
			XPnlImageOption.Top                 = XPnlSingleRecogOption.Top;
			XLstImageType.Left                  = posx  + XLblItemValue.Margin.Left            ;
			XChkWithBackground.Left             = XLstImageType.Right + XLblItemValue.Margin.Left;

			CClsSystem.SetListItems(typeof(CEnmItemType), XLstItemType, "ItemType_");
			CClsMultiRecogItem.SetItems(XLstMultiRecogConvertType);
			CClsSelectionItem .SetItems(XLstSelType );
			CClsFreeHandItem  .SetItems(XLstImageType );

			XPnlMultiRecogOptionExtend.Top      = XPnlSingleRecogOption.Top;

			XBtnOk                              . Anchor = 
			XBtnCancel                          . Anchor = AnchorStyles.Left | AnchorStyles.Top;
			XBtnDelete                          . Anchor = AnchorStyles.Top | AnchorStyles.Left;
		}

		/// <summary>
		/// 接頭語
		/// </summary>
		public String Prefix {
			get {
				return m_Prefix;
			}
			set{
				m_Prefix = value;
				XTipItemData.SetToolTip(XBtnAddPrefix, m_Prefix);
				OnPrefixChanged();
			}
		}

		/// <summary>
		/// Prefix プロパティが変更されたときに発生するイベント
		/// </summary>
		public event PrefixChangedEventHandler PrefixChanged;

		/// <summary>
		/// PrefixChanged イベントを発生させる
		/// </summary>
		protected virtual void OnPrefixChanged() {
			if (PrefixChanged != null) {
				XDlgPrefix.ApplyEventArgs eventArgs = new XDlgPrefix.ApplyEventArgs();
				eventArgs.Prefix = m_Prefix;
				PrefixChanged(this, eventArgs);
			}
		}

		/// <summary>
		/// 項目データ設定 LORRALORItemDataオブジェクト
		/// </summary>
		public LORRALORItemData ItemData {
			get {
				return  m_ItemData;
			}
			set {
				try {
					//LORRALORItemDAtaを画面に設定
					XTxtItemLeft.Text   = CClsSystem.FormatItemRange(value.Left);
					XTxtItemTop.Text    = CClsSystem.FormatItemRange(value.Top);
					XTxtItemRight.Text  = CClsSystem.FormatItemRange(value.Left + value.Width);
					XTxtItemBottom.Text = CClsSystem.FormatItemRange(value.Top  + value.Height);
					XTxtItemName.Text   = value.ItemName;
					XTxtItemOption.Text = value.ItemOption;
					XLstItemType.SelectedItem = CClsSystem.ItemType_ToString(value.ItemType);
					switch(value.ItemType) {
					case CEnmItemType.MultiRecog:
						MRC.FromString(XTxtItemOption.Text);
						MRC.ToControl(XTxtMultiRecogCharCountH, XTxtMultiRecogCharCountV, XLstMultiRecogConvertType);
						MRC.ToControl(XTxtMultiRecogCharCountH, XTxtMultiRecogCharCountV, XPnlMultiRecogOptionExtend);
						break;
					case CEnmItemType.Selection:
						SEL.FromString(XTxtItemOption.Text);
						SEL.ToControl(XLstSelType);
						break;
					case CEnmItemType.FreeHand:
						IMG.FromString(XTxtItemOption.Text);
						IMG.ToControl(XLstImageType,XChkWithBackground);
						break;
					}
					XTxtItemValue.Text  = value.ItemValue;
					m_ItemData          = value;
				} catch(Exception e1) {
#if DEBUG
					Console.WriteLine(e1.ToString());
#endif
				}
			}
		}

		/// <summary>
		/// フォームのマウスボタンが押されたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// MouseEventArgsイベントハンドラ
		/// </param>
		private void XDlgItemData_MouseDown(Object sender, MouseEventArgs e){
			if ((e.Button & MouseButtons.Left) == MouseButtons.Left ) {
				m_MousePos = new Point(e.X, e.Y);
			}
		}

		/// <summary>
		/// フォームのマウスが移動したとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// MouseEventArgsイベントハンドラ
		/// </param>
		private void XDlgItemData_MouseMove(Object sender, MouseEventArgs e){
			if (( e.Button & MouseButtons.Left) == MouseButtons.Left 
				&& m_MousePos != Point.Empty) {
				Left += e.X - m_MousePos.X;
				Top  += e.Y - m_MousePos.Y;
			}
		}

		/// <summary>
		/// フォーム上でマウスボタンが解放されたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// MouseEventArgsイベントハンドラ
		/// </param>
		private void XDlgItemData_MouseUp(Object sender, MouseEventArgs e){
			m_MousePos = Point.Empty;
		}

		/// <summary>
		/// 項目データを選択したとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// EventArgsイベントハンドラ
		/// </param>
		private void XLstItemType_SelectedIndexChanged(Object sender, EventArgs e) {
			//画面サイズを整形
			XPnlSingleRecogOption.Visible   =false;
			XPnlMultiRecogOption.Visible    =false;
			XPnlSelectionOption .Visible    =false;
			XPnlImageOption     .Visible    =false;
			XPnlMultiRecogOptionExtend.Visible =false;
			XBtnOk.Top                      =
			XBtnCancel.Top                  =
			XBtnDelete.Top                  = XTxtItemValue.Bottom      + XTxtItemValue.Margin.Bottom + XBtnOk.Margin.Top;
			ClientSize = new Size(ClientSize.Width, XBtnOk.Bottom       + XBtnOk.Margin.Bottom + Padding.Bottom);

			CEnmItemType type =0;
			CClsSystem.ItemType_TryParse(XLstItemType.Text, out type);
			switch(type) {
			case CEnmItemType.MultiRecog:
				MRC.FromString(XTxtItemOption.Text);
				MRC.ToControl (XTxtMultiRecogCharCountH, XTxtMultiRecogCharCountV, XPnlMultiRecogOptionExtend);
				XPnlMultiRecogOptionExtend.Visible=true;
				XPnlMultiRecogOptionExtend.BringToFront();
				XBtnOk.Top                      =
				XBtnCancel.Top                  =
				XBtnDelete.Top                  = XPnlMultiRecogOptionExtend.Bottom + XPnlMultiRecogOptionExtend.Margin.Bottom + XBtnOk.Margin.Top;
				ClientSize = new Size(ClientSize.Width, XBtnOk.Bottom       + XBtnOk.Margin.Bottom + Padding.Bottom + 12);
				break;
			case CEnmItemType.Selection:
				SEL.FromString(XTxtItemOption.Text);
				SEL.ToControl(XLstSelType);
				XPnlSelectionOption .Visible =true;
				XPnlSelectionOption .BringToFront();
				break;
			case CEnmItemType.FreeHand:
				IMG.FromString(XTxtItemOption.Text);
				IMG.ToControl(XLstImageType,XChkWithBackground);
				XPnlImageOption     .Visible =true;
				XPnlImageOption     .BringToFront();
				break;
			}
			if (type == CEnmItemType.Selection) {
				XLblItemValue      .Visible =true;
				XTxtItemValue      .Visible =true;
			} else {
				XTxtItemValue      .Text    =String.Empty;
				XLblItemValue      .Visible =false;
				XTxtItemValue      .Visible =false;
			}
			//Diaologがデスクトップ外にはみ出ないようにする
			Rectangle rect                      = Screen.GetWorkingArea(this.Bounds);
			if (this.Right > rect.Right) {
				this.Left = rect.Right - this.Width;
			}
			if (this.Bottom > rect.Bottom) {
				this.Top  = rect.Bottom - this.Height;
			}
		}

		/// <summary>
		/// [接頭語追加]ボタンがクリックされたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// MouseEventArgsイベントハンドラ
		/// </param>
		private void XBtnAddPrefix_MouseClick(Object sender, MouseEventArgs e){
			if (e.Button == MouseButtons.Left) {
				//接頭語追加
				if (String.IsNullOrEmpty(m_Prefix)) {
					showPrefixDialog(sender, e);
				} else {
					if (! XTxtItemName.Text.StartsWith(m_Prefix)){
						XTxtItemName.Text = m_Prefix + XTxtItemName.Text;
					}
				}
			}

			//右クリックは設定編集
			if (e.Button == MouseButtons.Right) {
				showPrefixDialog(sender, e);
			}
		}

		/// <summary>
		/// 接頭語追加ダイアログの表示
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// MouseEventArgsイベントハンドラ
		/// </param>
		private void showPrefixDialog(Object sender, MouseEventArgs e) {
			Control owner = ((Control)sender).Parent;
			using(XDlgPrefix dlg  = new XDlgPrefix()) {
				dlg.Prefix      = m_Prefix;
				dlg.Apply  += new XDlgPrefix.ApplyEventHandler(dlg_Apply);
				Point pt        = ((Control)sender).PointToScreen(e.Location);
				dlg.Left        = pt.X;
				dlg.Top         = pt.Y;

				//Diaologがデスクトップ外にはみ出ないようにする
				if (dlg.Right > Screen.GetWorkingArea(this).Right) {
					dlg.Left    = Screen.GetWorkingArea(this).Right - dlg.Width;
				}
				if (dlg.Bottom > Screen.GetWorkingArea(this).Bottom) {
					dlg.Top     = Screen.GetWorkingArea(this).Bottom - dlg.Height;
				}
				if (dlg.ShowDialog(owner) == DialogResult.OK) {
					XDlgPrefix.ApplyEventArgs eventArgs = new XDlgPrefix.ApplyEventArgs();
					eventArgs.Prefix = dlg.Prefix;
					dlg_Apply(dlg, eventArgs);
				}
				dlg.Apply  -= new XDlgPrefix.ApplyEventHandler(dlg_Apply);
			}
		}

		/// <summary>
		/// [接頭語]ダイアログの[適用]
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// ApplyEventArgs
		/// </param>
		private void dlg_Apply(Object sender, XDlgPrefix.ApplyEventArgs e) {
			Prefix = e.Prefix;
			if (! XTxtItemName.Text.StartsWith(m_Prefix)) {
				XTxtItemName.Text = m_Prefix + XTxtItemName.Text;
			}
		}

		/// <summary>
		/// [削除]ボタンがクリックされたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// EventArgsイベントハンドラ
		/// </param>
		private void XBtnDelete_Click(Object sender, EventArgs e) {
			this.DialogResult = DialogResult.Abort;
		}

		/// <summary>
		/// [OK]ボタンがクリックされたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// EventArgsイベントハンドラ
		/// </param>
		private void XBtnOk_Click(Object sender, EventArgs e) {

			//数値をパースできない場合は、変更できないようにしておく
			Single left   = Single.MinValue;
			Single top    = Single.MinValue;
			Single right  = Single.MinValue;
			Single bottom = Single.MinValue;
			if (! Single.TryParse(XTxtItemLeft.Text  , out left  )) left   = Single.MinValue;
			if (! Single.TryParse(XTxtItemTop.Text   , out top   )) top    = Single.MinValue;
			if (! Single.TryParse(XTxtItemRight.Text , out right )) right  = Single.MinValue;
			if (! Single.TryParse(XTxtItemBottom.Text, out bottom)) bottom = Single.MinValue;
			if (left   == Single.MinValue) {
				left      = m_ItemData.Left;
			}
			if (top    == Single.MinValue) {
				top       = m_ItemData.Top;
			}
			if (right  == Single.MinValue) {
				right     = m_ItemData.Left  + m_ItemData.Width ;
			}
			if (bottom == Single.MinValue) {
				bottom    = m_ItemData.Top   + m_ItemData.Height;
			}
			m_ItemData.ItemRange = String.Format("{0},{1},{2},{3}", CClsSystem.FormatItemRange(left  ), CClsSystem.FormatItemRange(top)   , CClsSystem.FormatItemRange(right ), CClsSystem.FormatItemRange(bottom));
			m_ItemData.ItemName  = XTxtItemName.Text;

			//項目タイプを取得
			CEnmItemType itemType = 0;
			CClsSystem.ItemType_TryParse(XLstItemType.SelectedItem.ToString(), out itemType);
			if (itemType == CEnmItemType.Unknown) {
				itemType = m_ItemData.ItemType;
			}

			//項目オプションを取得
			switch(itemType) {
			case CEnmItemType.MultiRecog:
				MRC.FromControl(XTxtMultiRecogCharCountH, XTxtMultiRecogCharCountV, XPnlMultiRecogOptionExtend);
				XTxtItemOption.Text          = MRC.OptionToString();
				break;
			case CEnmItemType.Selection:
				SEL.FromControl(XLstSelType);
				XTxtItemOption.Text          = SEL.OptionToString();
				break;
			case CEnmItemType.FreeHand:
				IMG.FromControl(XLstImageType, XChkWithBackground);
				XTxtItemOption.Text = IMG.OptionToString();
				break;
			}
			m_ItemData.ItemType  = itemType;
			m_ItemData.ItemOption= XTxtItemOption.Text;
			m_ItemData.ItemValue = XTxtItemValue.Text;
			//選択項目で、値がない場合の処理
			if ((m_ItemData.ItemType == CEnmItemType.Selection) && (String.IsNullOrEmpty(m_ItemData.ItemValue))) {
				m_ItemData.ItemValue = "1";
			}

			//直前値をコピー
			m_BeforeItemData.ItemName   = m_ItemData.ItemName;
			m_BeforeItemData.ItemType   = m_ItemData.ItemType;
			m_BeforeItemData.ItemOption = m_ItemData.ItemOption;
			m_BeforeItemData.ItemValue  = m_ItemData.ItemValue;
		}

		/// <summary>
		/// タブを利用して移動し、 テキスト ボックス コントロールがフォーカスを受け取ったとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// EventArgsイベントハンドラ
		/// </param>
		private void XTxtBox_Enter(Object sender, EventArgs e) {
			TextBox obj = (TextBox)sender;
			obj.SelectAll();
		}

		/// <summary>
		/// 項目データ設定ダイアログ表示されたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// EventArgsイベントハンドラ
		/// </param>
		private void XDlgItemData_Shown(Object sender, EventArgs e) {
			if (CClsSysInfo.ShowBeforeItemData == true) {
				if (String.IsNullOrEmpty(XTxtItemName.Text)){
					XTxtItemName.Text = m_BeforeItemData.ItemName;
				}
				if (((String)XLstItemType.SelectedItem == CClsSystem.ItemType_ToString(CEnmItemType.Unknown))
					&& m_BeforeItemData.ItemType != CEnmItemType.Unknown
				){
					XLstItemType.SelectedItem = CClsSystem.ItemType_ToString(m_BeforeItemData.ItemType);
					XTxtItemOption.Text = m_BeforeItemData.ItemOption;
					switch(m_BeforeItemData.ItemType) {
					case CEnmItemType.MultiRecog:
						MRC.FromString(XTxtItemOption.Text);
						MRC.ToControl(XTxtMultiRecogCharCountH, XTxtMultiRecogCharCountV, XLstMultiRecogConvertType);
						break;
					case CEnmItemType.Selection:
						SEL.FromString(XTxtItemOption.Text);
						SEL.ToControl(XLstSelType);
						break;
					case CEnmItemType.FreeHand:
						IMG.FromString(XTxtItemOption.Text);
						IMG.ToControl(XLstImageType,XChkWithBackground);
						break;
					}
				}
				if (String.IsNullOrEmpty(XTxtItemValue.Text)){
					XTxtItemValue.Text = m_BeforeItemData.ItemValue;
				}
			}
			//項目名テキストボックスのカーソルを文末に移動させる
			XTxtItemName.SelectionStart = XTxtItemName.SelectionLength;
			XTxtItemName.SelectionLength= 0;

			if (XTxtItemName.Text == String.Empty) {
				//文字列がからの場合は、ひらがな入力モードに
				XTxtItemName.ImeMode = ImeMode.Hiragana;
			}else if (IsAllHankaku(XTxtItemName.Text)){
				//文字列がすべて半角の場合は、英数モードに
				XTxtItemName.ImeMode = ImeMode.Off;
			}else {
				//文字列が全角を含む場合は、ひらがな入力モードに
				XTxtItemName.ImeMode = ImeMode.Hiragana;
			}
			if (XTxtItemValue.Text == String.Empty) {
				//文字列がからの場合は、ひらがな入力モードに
				XTxtItemValue.ImeMode = ImeMode.Hiragana;
			}else if (IsAllHankaku(XTxtItemValue.Text)){
				//文字列がすべて半角の場合は、英数モードに
				XTxtItemValue.ImeMode = ImeMode.Off;
			}else {
				//文字列が全角を含む場合は、ひらがな入力モードに
				XTxtItemValue.ImeMode = ImeMode.Hiragana;
			}
		}

		/// <summary>
		/// ダイアログオブジェクトが閉じられたとき
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// FormClosedEventArgs
		/// </param>
		private void XDlgItemData_FormClosed(Object sender, FormClosedEventArgs e) {
		}

		/// <summary>
		/// 文字列がすべて半角(1バイト)文字か
		/// </summary>
		/// <param name="str">
		/// 文字列
		/// </param>
		/// <returns>True:すべて半角。　False:全角を含む。</returns>
		private Boolean IsAllHankaku(String str) {
			Boolean flag = true;
			for(Int32 i = 0; i < str.Length; i++) {
				Int32 byteCount = System.Text.Encoding.GetEncoding(932).GetByteCount(str.ToCharArray(i, 1));
				if (byteCount != 1) {
					flag = false;
					break;
				}
			}
			return flag;
		}

		/// <summary>
		/// 使用されているリソースに、後処理を実行します
		/// </summary>
		/// <param name="disposing">
		/// マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します
		/// </param>
		protected override void Dispose(Boolean disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// コントロールの配置
		/// </summary>
		private void InitializeComponent() {
			this.components              = new System.ComponentModel.Container();
			this.XBtnCancel              = new System.Windows.Forms.Button();
			this.XBtnOk                  = new System.Windows.Forms.Button();
			this.XBtnDelete              = new System.Windows.Forms.Button();
			this.XLblItemRange           = new System.Windows.Forms.Label();
			this.XLblItemLeft            = new System.Windows.Forms.Label();
			this.XLblItemTop             = new System.Windows.Forms.Label();
			this.XLblItemRight           = new System.Windows.Forms.Label();
			this.XLblItemBottom          = new System.Windows.Forms.Label();
			this.XTxtItemLeft            = new System.Windows.Forms.TextBox();
			this.XTxtItemTop             = new System.Windows.Forms.TextBox();
			this.XTxtItemRight           = new System.Windows.Forms.TextBox();
			this.XTxtItemBottom          = new System.Windows.Forms.TextBox();
			this.XLblItemName            = new System.Windows.Forms.Label();
			this.XBtnAddPrefix           = new System.Windows.Forms.Button();
			this.XTxtItemName            = new System.Windows.Forms.TextBox();
			this.XLblItemType            = new System.Windows.Forms.Label();
			this.XLstItemType            = new System.Windows.Forms.ComboBox();
			this.XLblItemOption          = new System.Windows.Forms.Label();
			this.XPnlSingleRecogOption   = new System.Windows.Forms.Panel();
			this.XLblSingleRecogCharCountUnitV = new System.Windows.Forms.Label();
			this.XTxtSingleRecogCharCountV = new System.Windows.Forms.TextBox();
			this.XLblSingleRecogCharCountV = new System.Windows.Forms.Label();
			this.XLblSingleRecogCharCountUnitH = new System.Windows.Forms.Label();
			this.XTxtSingleRecogCharCountH = new System.Windows.Forms.TextBox();
			this.XLblSingleRecogCharCountH = new System.Windows.Forms.Label();
			this.XLstSingleRecogConvertType = new System.Windows.Forms.ComboBox();
			this.XLblSingleRecogConvertType = new System.Windows.Forms.Label();
			this.XLblSingleRecogCharCount= new System.Windows.Forms.Label();
			this.XPnlMultiRecogOption    = new System.Windows.Forms.Panel();
			this.XLblMultiRecogCharCountUnitV = new System.Windows.Forms.Label();
			this.XTxtMultiRecogCharCountV = new System.Windows.Forms.TextBox();
			this.XLblMultiRecogCharCountV = new System.Windows.Forms.Label();
			this.XLblMultiRecogCharCountUnitH = new System.Windows.Forms.Label();
			this.XTxtMultiRecogCharCountH = new System.Windows.Forms.TextBox();
			this.XLblMultiRecogCharCountH = new System.Windows.Forms.Label();
			this.XLstMultiRecogConvertType = new System.Windows.Forms.ComboBox();
			this.XLblMultiRecogConvertType = new System.Windows.Forms.Label();
			this.XPnlSelectionOption     = new System.Windows.Forms.Panel();
			this.XLstSelType             = new System.Windows.Forms.ComboBox();
			this.XLblSelType             = new System.Windows.Forms.Label();
			this.XPnlImageOption         = new System.Windows.Forms.Panel();
			this.XChkWithBackground      = new System.Windows.Forms.CheckBox();
			this.XLstImageType           = new System.Windows.Forms.ComboBox();
			this.XLblImageType           = new System.Windows.Forms.Label();
			this.XLblItemValue           = new System.Windows.Forms.Label();
			this.XTxtItemOption          = new System.Windows.Forms.TextBox();
			this.XTxtItemValue           = new System.Windows.Forms.TextBox();
			this.XTipItemData            = new System.Windows.Forms.ToolTip(this.components);
			this.XPnlMultiRecogOptionExtend = new CPnlMultiRecogOption();

			this.XPnlSingleRecogOption   .SuspendLayout();
			this.XPnlMultiRecogOption    .SuspendLayout();
			this.XPnlSelectionOption     .SuspendLayout();
			this.XPnlImageOption         .SuspendLayout();
			this.SuspendLayout();

			this.XBtnCancel              .Anchor                      = 
			(
				System.Windows.Forms.AnchorStyles.Bottom 
				| System.Windows.Forms.AnchorStyles.Right 
			);
			this.XBtnCancel              .DialogResult                = System.Windows.Forms.DialogResult.Cancel;
			this.XBtnCancel              .Location                    = new System.Drawing.Point(350, 146);
			this.XBtnCancel              .Name                        = "XBtnCancel";
			this.XBtnCancel              .Size                        = new System.Drawing.Size(75, 23);
			this.XBtnCancel              .TabIndex                    = 13;
			this.XBtnCancel              .Tag                         = "ItemDataDialogCancelButtonCaption";
			this.XBtnCancel              .UseVisualStyleBackColor     = true;

			this.XBtnOk                  .Anchor                      = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
			this.XBtnOk                  .DialogResult                = System.Windows.Forms.DialogResult.OK;
			this.XBtnOk                  .Location                    = new System.Drawing.Point(269, 146);
			this.XBtnOk                  .Name                        = "XBtnOk";
			this.XBtnOk                  .Size                        = new System.Drawing.Size(75, 23);
			this.XBtnOk                  .TabIndex                    = 12;
			this.XBtnOk                  .Tag                         = "ItemDataDialogOkButtonCaption";
			this.XBtnOk                  .UseVisualStyleBackColor     = true;
			this.XBtnOk                  .Click                      += new System.EventHandler(this.XBtnOk_Click);

			this.XBtnDelete              .Anchor                      = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
			this.XBtnDelete              .DialogResult                = System.Windows.Forms.DialogResult.Abort;
			this.XBtnDelete              .Location                    = new System.Drawing.Point(431, 146);
			this.XBtnDelete              .Name                        = "XBtnDelete";
			this.XBtnDelete              .Size                        = new System.Drawing.Size(75, 23);
			this.XBtnDelete              .TabIndex                    = 14;
			this.XBtnDelete              .Tag                         = "ItemDataDialogDeleteButtonCaption";
			this.XBtnDelete              .UseVisualStyleBackColor     = true;
			this.XBtnDelete              .Click                      += new System.EventHandler(this.XBtnDelete_Click);

			this.XLblItemRange           .AutoSize                    = true;
			this.XLblItemRange           .Location                    = new System.Drawing.Point(12, 15);
			this.XLblItemRange           .Name                        = "XLblItemRange";
			this.XLblItemRange           .Size                        = new System.Drawing.Size(53, 12);
			this.XLblItemRange           .TabIndex                    = 15;
			this.XLblItemRange           .Tag                         = "ItemDataDialog_ItemRange";
			this.XLblItemRange           .Text                        = "項目範囲";

			this.XLblItemLeft            .AutoSize                    = true;
			this.XLblItemLeft            .Location                    = new System.Drawing.Point(96, 15);
			this.XLblItemLeft            .Name                        = "XLblItemLeft";
			this.XLblItemLeft            .Size                        = new System.Drawing.Size(51, 12);
			this.XLblItemLeft            .TabIndex                    = 16;
			this.XLblItemLeft            .Tag                         = "ItemDataDialog_ItemLeft";
			this.XLblItemLeft            .Text                        = "左端(ミリ)";
			this.XLblItemTop             .AutoSize                    = true;
			this.XLblItemTop             .Location                    = new System.Drawing.Point(200, 15);
			this.XLblItemTop             .Name                        = "XLblItemTop";
			this.XLblItemTop             .Size                        = new System.Drawing.Size(51, 12);
			this.XLblItemTop             .TabIndex                    = 18;
			this.XLblItemTop             .Tag                         = "ItemDataDialog_ItemTop";
			this.XLblItemTop             .Text                        = "上端(ミリ)";

			this.XLblItemRight           .AutoSize                    = true;
			this.XLblItemRight           .Location                    = new System.Drawing.Point(304, 15);
			this.XLblItemRight           .Name                        = "XLblItemRight";
			this.XLblItemRight           .Size                        = new System.Drawing.Size(51, 12);
			this.XLblItemRight           .TabIndex                    = 20;
			this.XLblItemRight           .Tag                         = "ItemDataDialog_ItemRight";
			this.XLblItemRight           .Text                        = "右端(ミリ)";

			this.XLblItemBottom          .AutoSize                    = true;
			this.XLblItemBottom          .Location                    = new System.Drawing.Point(408, 15);
			this.XLblItemBottom          .Name                        = "XLblItemBottom";
			this.XLblItemBottom          .Size                        = new System.Drawing.Size(51, 12);
			this.XLblItemBottom          .TabIndex                    = 22;
			this.XLblItemBottom          .Tag                         = "ItemDataDialog_ItemBottom";
			this.XLblItemBottom          .Text                        = "下端(ミリ)";
			
			this.XTxtItemLeft            .ImeMode                     = System.Windows.Forms.ImeMode.Off;
			this.XTxtItemLeft            .Location                    = new System.Drawing.Point(153, 12);
			this.XTxtItemLeft            .Name                        = "XTxtItemLeft";
			this.XTxtItemLeft            .Size                        = new System.Drawing.Size(41, 19);
			this.XTxtItemLeft            .TabIndex                    = 17;
			this.XTxtItemLeft            .Tag                         = "ItemDataDialog_ItemLeft";
			this.XTxtItemLeft            .TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;
			this.XTxtItemLeft            .Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XTxtItemTop             .ImeMode                     = System.Windows.Forms.ImeMode.Off;
			this.XTxtItemTop             .Location                    = new System.Drawing.Point(257, 12);
			this.XTxtItemTop             .Name                        = "XTxtItemTop";
			this.XTxtItemTop             .Size                        = new System.Drawing.Size(41, 19);
			this.XTxtItemTop             .TabIndex                    = 19;
			this.XTxtItemTop             .Tag                         = "ItemDataDialog_ItemTop";
			this.XTxtItemTop             .TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;
			this.XTxtItemTop             .Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XTxtItemRight           .ImeMode                     = System.Windows.Forms.ImeMode.Off;
			this.XTxtItemRight           .Location                    = new System.Drawing.Point(361, 12);
			this.XTxtItemRight           .Name                        = "XTxtItemRight";
			this.XTxtItemRight           .Size                        = new System.Drawing.Size(41, 19);
			this.XTxtItemRight           .TabIndex                    = 21;
			this.XTxtItemRight           .Tag                         = "ItemDataDialog_ItemRight";
			this.XTxtItemRight           .TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;
			this.XTxtItemRight           .Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XTxtItemBottom          .ImeMode                     = System.Windows.Forms.ImeMode.Off;
			this.XTxtItemBottom          .Location                    = new System.Drawing.Point(465, 12);
			this.XTxtItemBottom          .Name                        = "XTxtItemBottom";
			this.XTxtItemBottom          .Size                        = new System.Drawing.Size(41, 19);
			this.XTxtItemBottom          .TabIndex                    = 23;
			this.XTxtItemBottom          .Tag                         = "ItemDataDialog_ItemBottom";
			this.XTxtItemBottom          .TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;
			this.XTxtItemBottom          .Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XLblItemName            .AutoSize                    = true;
			this.XLblItemName            .Location                    = new System.Drawing.Point(12, 42);
			this.XLblItemName            .Name                        = "XLblItemName";
			this.XLblItemName            .Size                        = new System.Drawing.Size(41, 12);
			this.XLblItemName            .TabIndex                    = 0;
			this.XLblItemName            .Tag                         = "ItemDataDialog_ItemName";
			this.XLblItemName            .Text                        = "項目名";

			this.XBtnAddPrefix           .AutoSize                    = true;
			this.XBtnAddPrefix           .AutoSizeMode                = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.XBtnAddPrefix           .Location                    = new System.Drawing.Point(98, 37);
			this.XBtnAddPrefix           .Name                        = "XBtnAddPrefix";
			this.XBtnAddPrefix           .Size                        = new System.Drawing.Size(75, 22);
			this.XBtnAddPrefix           .TabIndex                    = 1;
			this.XBtnAddPrefix           .TabStop                     = false;
			this.XBtnAddPrefix           .Tag                         = "ItemDataDialogAddPrefixButtonCaption";
			this.XBtnAddPrefix           .Text                        = "接頭語追加";
			this.XBtnAddPrefix           .UseVisualStyleBackColor     = true;
			this.XBtnAddPrefix           .MouseUp                    += new System.Windows.Forms.MouseEventHandler(this.XBtnAddPrefix_MouseClick);
			
			this.XTxtItemName            .ImeMode                     = System.Windows.Forms.ImeMode.Hiragana;
			this.XTxtItemName            .Location                    = new System.Drawing.Point(179, 39);
			this.XTxtItemName            .Name                        = "XTxtItemName";
			this.XTxtItemName            .Size                        = new System.Drawing.Size(327, 19);
			this.XTxtItemName            .TabIndex                    = 2;
			this.XTxtItemName            .Tag                         = "ItemDataDialog_ItemName";
			this.XTxtItemName            .Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XLblItemType            .AutoSize                    = true;
			this.XLblItemType            .Location                    = new System.Drawing.Point(12, 69);
			this.XLblItemType            .Name                        = "XLblItemType";
			this.XLblItemType            .Size                        = new System.Drawing.Size(55, 12);
			this.XLblItemType            .TabIndex                    = 3;
			this.XLblItemType            .Tag                         = "ItemDataDialog_ItemType";
			this.XLblItemType            .Text                        = "項目タイプ";

			this.XLstItemType            .DropDownStyle               = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.XLstItemType            .FormattingEnabled           = true;
			this.XLstItemType            .Location                    = new System.Drawing.Point(98, 65);
			this.XLstItemType            .Name                        = "XLstItemType";
			this.XLstItemType            .Size                        = new System.Drawing.Size(153, 20);
			this.XLstItemType            .TabIndex                    = 4;
			this.XLstItemType            .Tag                         = "ItemDataDialog_ItemType";
			this.XLstItemType            .SelectedIndexChanged       += new System.EventHandler(this.XLstItemType_SelectedIndexChanged);

			this.XLblItemOption          .AutoSize                    = true;
			this.XLblItemOption          .Location                    = new System.Drawing.Point(12, 68);
			this.XLblItemOption          .Name                        = "XLblItemOption";
			this.XLblItemOption          .Size                        = new System.Drawing.Size(72, 12);
			this.XLblItemOption          .TabIndex                    = 5;
			this.XLblItemOption          .Tag                         = "ItemDataDialog_ItemOption";
			this.XLblItemOption          .Text                        = "項目オプション";
			this.XLblItemOption          .Visible                     = false;

			this.XPnlSingleRecogOption   .Controls.Add(this.XLblSingleRecogCharCountUnitV);
			this.XPnlSingleRecogOption   .Controls.Add(this.XTxtSingleRecogCharCountV);
			this.XPnlSingleRecogOption   .Controls.Add(this.XLblSingleRecogCharCountV);
			this.XPnlSingleRecogOption   .Controls.Add(this.XLblSingleRecogCharCountUnitH);
			this.XPnlSingleRecogOption   .Controls.Add(this.XTxtSingleRecogCharCountH);
			this.XPnlSingleRecogOption   .Controls.Add(this.XLblSingleRecogCharCountH);
			this.XPnlSingleRecogOption   .Controls.Add(this.XLstSingleRecogConvertType);
			this.XPnlSingleRecogOption   .Controls.Add(this.XLblSingleRecogConvertType);
			this.XPnlSingleRecogOption   .Controls.Add(this.XLblSingleRecogCharCount);
			this.XPnlSingleRecogOption   .Location                    = new System.Drawing.Point(14, 90);
			this.XPnlSingleRecogOption   .Name                        = "XPnlSingleRecogOption";
			this.XPnlSingleRecogOption   .Size                        = new System.Drawing.Size(492, 25);
			this.XPnlSingleRecogOption   .TabIndex                    = 6;
			this.XPnlSingleRecogOption   .Visible                     = false;

			this.XLblSingleRecogCharCountUnitV.AutoSize                    = true;
			this.XLblSingleRecogCharCountUnitV.Location                    = new System.Drawing.Point(418, 6);
			this.XLblSingleRecogCharCountUnitV.Name                        = "XLblSingleRecogCharCountUnitV";
			this.XLblSingleRecogCharCountUnitV.Size                        = new System.Drawing.Size(29, 12);
			this.XLblSingleRecogCharCountUnitV.TabIndex                    = 8;
			this.XLblSingleRecogCharCountUnitV.Tag                         = "SingleRecog_CharCountUnit";
			this.XLblSingleRecogCharCountUnitV.Text                        = "文字";

			this.XTxtSingleRecogCharCountV.ImeMode                    = System.Windows.Forms.ImeMode.Off;
			this.XTxtSingleRecogCharCountV.Location                    = new System.Drawing.Point(371, 3);
			this.XTxtSingleRecogCharCountV.Name                        = "XTxtSingleRecogCharCountV";
			this.XTxtSingleRecogCharCountV.Size                        = new System.Drawing.Size(41, 19);
			this.XTxtSingleRecogCharCountV.TabIndex                    = 7;
			this.XTxtSingleRecogCharCountV.Tag                         = "SingleRecog_CharCountV";
			this.XTxtSingleRecogCharCountV.TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;
			this.XTxtSingleRecogCharCountV.Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XLblSingleRecogCharCountV.AutoSize                    = true;
			this.XLblSingleRecogCharCountV.Location                    = new System.Drawing.Point(348, 6);
			this.XLblSingleRecogCharCountV.Name                        = "XLblSingleRecogCharCountV";
			this.XLblSingleRecogCharCountV.Size                        = new System.Drawing.Size(17, 12);
			this.XLblSingleRecogCharCountV.TabIndex                    = 6;
			this.XLblSingleRecogCharCountV.Tag                         = "SingleRecog_CharCountV";
			this.XLblSingleRecogCharCountV.Text                        = "縦";

			this.XLblSingleRecogCharCountUnitH.AutoSize                    = true;
			this.XLblSingleRecogCharCountUnitH.Location                    = new System.Drawing.Point(313, 6);
			this.XLblSingleRecogCharCountUnitH.Name                        = "XLblSingleRecogCharCountUnitH";
			this.XLblSingleRecogCharCountUnitH.Size                        = new System.Drawing.Size(29, 12);
			this.XLblSingleRecogCharCountUnitH.TabIndex                    = 5;
			this.XLblSingleRecogCharCountUnitH.Tag                         = "SingleRecog_CharCountUnit";
			this.XLblSingleRecogCharCountUnitH.Text                        = "文字";

			this.XTxtSingleRecogCharCountH.ImeMode                    = System.Windows.Forms.ImeMode.Off;
			this.XTxtSingleRecogCharCountH.Location                    = new System.Drawing.Point(266, 3);
			this.XTxtSingleRecogCharCountH.Name                        = "XTxtSingleRecogCharCountH";
			this.XTxtSingleRecogCharCountH.Size                        = new System.Drawing.Size(41, 19);
			this.XTxtSingleRecogCharCountH.TabIndex                    = 4;
			this.XTxtSingleRecogCharCountH.Tag                         = "SingleRecog_CharCountH";
			this.XTxtSingleRecogCharCountH.TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;
			this.XTxtSingleRecogCharCountH.Enter                      += new System.EventHandler(this.XTxtBox_Enter);

			this.XLblSingleRecogCharCountH.AutoSize                    = true;
			this.XLblSingleRecogCharCountH.Location                    = new System.Drawing.Point(243, 6);
			this.XLblSingleRecogCharCountH.Name                        = "XLblSingleRecogCharCountH";
			this.XLblSingleRecogCharCountH.Size                        = new System.Drawing.Size(17, 12);
			this.XLblSingleRecogCharCountH.TabIndex                    = 3;
			this.XLblSingleRecogCharCountH.Tag                         = "SingleRecog_CharCountH";
			this.XLblSingleRecogCharCountH.Text                        = "横";

			this.XLstSingleRecogConvertType.DropDownStyle              = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.XLstSingleRecogConvertType.FormattingEnabled          = true;
			this.XLstSingleRecogConvertType.Location                   = new System.Drawing.Point(84, 3);
			this.XLstSingleRecogConvertType.Name                       = "XLstSingleRecogConvertType";
			this.XLstSingleRecogConvertType.Size                       = new System.Drawing.Size(153, 20);
			this.XLstSingleRecogConvertType.TabIndex                   = 1;
			this.XLstSingleRecogConvertType.Tag                        = "SingleRecog_ConvertType";

			this.XLblSingleRecogConvertType.AutoSize                   = true;
			this.XLblSingleRecogConvertType.Location                   = new System.Drawing.Point(3, 6);
			this.XLblSingleRecogConvertType.Name                       = "XLblSingleRecogConvertType";
			this.XLblSingleRecogConvertType.Size                       = new System.Drawing.Size(29, 12);
			this.XLblSingleRecogConvertType.TabIndex                   = 0;
			this.XLblSingleRecogConvertType.Tag                        = "SingleRecog_ConvertType";
			this.XLblSingleRecogConvertType.Text                       = "字種";

			this.XLblSingleRecogCharCount.AutoSize                   = true;
			this.XLblSingleRecogCharCount.Location                   = new System.Drawing.Point(3, 6);
			this.XLblSingleRecogCharCount.Name                       = "XLblSingleRecogCharCount";
			this.XLblSingleRecogCharCount.Size                       = new System.Drawing.Size(41, 12);
			this.XLblSingleRecogCharCount.TabIndex                   = 2;
			this.XLblSingleRecogCharCount.Tag                        = "SingleRecog_CharCount";
			this.XLblSingleRecogCharCount.Text                       = "文字数";
			this.XLblSingleRecogCharCount.Visible                    = false;

			this.XPnlMultiRecogOption   .Controls.Add(this.XLblMultiRecogCharCountUnitV);
			this.XPnlMultiRecogOption   .Controls.Add(this.XTxtMultiRecogCharCountV);
			this.XPnlMultiRecogOption   .Controls.Add(this.XLblMultiRecogCharCountV);
			this.XPnlMultiRecogOption   .Controls.Add(this.XLblMultiRecogCharCountUnitH);
			this.XPnlMultiRecogOption   .Controls.Add(this.XTxtMultiRecogCharCountH);
			this.XPnlMultiRecogOption   .Controls.Add(this.XLblMultiRecogCharCountH);
			this.XPnlMultiRecogOption   .Controls.Add(this.XLstMultiRecogConvertType);
			this.XPnlMultiRecogOption   .Controls.Add(this.XLblMultiRecogConvertType);
			this.XPnlMultiRecogOption   .Location                    = new System.Drawing.Point(12, 249);
			this.XPnlMultiRecogOption   .Name                        = "XPnlMultiRecogOption";
			this.XPnlMultiRecogOption   .Size                        = new System.Drawing.Size(492, 25);
			this.XPnlMultiRecogOption   .TabIndex                    = 7;
			this.XPnlMultiRecogOption   .Visible                     = false;

			this.XLblMultiRecogCharCountUnitV.AutoSize                    = true;
			this.XLblMultiRecogCharCountUnitV.Location                    = new System.Drawing.Point(420, 6);
			this.XLblMultiRecogCharCountUnitV.Name                        = "XLblMultiRecogCharCountUnitV";
			this.XLblMultiRecogCharCountUnitV.Size                        = new System.Drawing.Size(29, 12);
			this.XLblMultiRecogCharCountUnitV.TabIndex                    = 7;
			this.XLblMultiRecogCharCountUnitV.Tag                         = "MultiRecog_CharCountUnit";
			this.XLblMultiRecogCharCountUnitV.Text                        = "文字";

			this.XTxtMultiRecogCharCountV.ImeMode                    = System.Windows.Forms.ImeMode.Off;
			this.XTxtMultiRecogCharCountV.Location                    = new System.Drawing.Point(373, 3);
			this.XTxtMultiRecogCharCountV.Name                        = "XTxtMultiRecogCharCountV";
			this.XTxtMultiRecogCharCountV.Size                        = new System.Drawing.Size(41, 19);
			this.XTxtMultiRecogCharCountV.TabIndex                    = 6;
			this.XTxtMultiRecogCharCountV.Tag                         = "MultiRecog_CharCountV";
			this.XTxtMultiRecogCharCountV.TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;

			this.XLblMultiRecogCharCountV.AutoSize                    = true;
			this.XLblMultiRecogCharCountV.Location                    = new System.Drawing.Point(350, 6);
			this.XLblMultiRecogCharCountV.Name                        = "XLblMultiRecogCharCountV";
			this.XLblMultiRecogCharCountV.Size                        = new System.Drawing.Size(17, 12);
			this.XLblMultiRecogCharCountV.TabIndex                    = 5;
			this.XLblMultiRecogCharCountV.Tag                         = "MultiRecog_CharCountV";
			this.XLblMultiRecogCharCountV.Text                        = "縦";

			this.XLblMultiRecogCharCountUnitH.AutoSize                    = true;
			this.XLblMultiRecogCharCountUnitH.Location                    = new System.Drawing.Point(315, 6);
			this.XLblMultiRecogCharCountUnitH.Name                        = "XLblMultiRecogCharCountUnitH";
			this.XLblMultiRecogCharCountUnitH.Size                        = new System.Drawing.Size(29, 12);
			this.XLblMultiRecogCharCountUnitH.TabIndex                    = 4;
			this.XLblMultiRecogCharCountUnitH.Tag                         = "MultiRecog_CharCountUnit";
			this.XLblMultiRecogCharCountUnitH.Text                        = "文字";

			this.XTxtMultiRecogCharCountH.ImeMode                    = System.Windows.Forms.ImeMode.Off;
			this.XTxtMultiRecogCharCountH.Location                    = new System.Drawing.Point(268, 3);
			this.XTxtMultiRecogCharCountH.Name                        = "XTxtMultiRecogCharCountH";
			this.XTxtMultiRecogCharCountH.Size                        = new System.Drawing.Size(41, 19);
			this.XTxtMultiRecogCharCountH.TabIndex                    = 3;
			this.XTxtMultiRecogCharCountH.Tag                         = "MultiRecog_CharCountH";
			this.XTxtMultiRecogCharCountH.TextAlign                   = System.Windows.Forms.HorizontalAlignment.Right;

			this.XLblMultiRecogCharCountH.AutoSize                    = true;
			this.XLblMultiRecogCharCountH.Location                    = new System.Drawing.Point(245, 6);
			this.XLblMultiRecogCharCountH.Name                        = "XLblMultiRecogCharCountH";
			this.XLblMultiRecogCharCountH.Size                        = new System.Drawing.Size(17, 12);
			this.XLblMultiRecogCharCountH.TabIndex                    = 2;
			this.XLblMultiRecogCharCountH.Tag                         = "MultiRecog_CharCountH";
			this.XLblMultiRecogCharCountH.Text                        = "横";

			this.XLstMultiRecogConvertType.DropDownStyle              = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.XLstMultiRecogConvertType.FormattingEnabled          = true;
			this.XLstMultiRecogConvertType.Location                   = new System.Drawing.Point(86, 3);
			this.XLstMultiRecogConvertType.Name                       = "XLstMultiRecogConvertType";
			this.XLstMultiRecogConvertType.Size                       = new System.Drawing.Size(153, 20);
			this.XLstMultiRecogConvertType.TabIndex                   = 1;
			this.XLstMultiRecogConvertType.Tag                        = "MultiRecog_ConvertType";

			this.XLblMultiRecogConvertType.AutoSize                   = true;
			this.XLblMultiRecogConvertType.Location                   = new System.Drawing.Point(3, 6);
			this.XLblMultiRecogConvertType.Name                       = "XLblMultiRecogConvertType";
			this.XLblMultiRecogConvertType.Size                       = new System.Drawing.Size(29, 12);
			this.XLblMultiRecogConvertType.TabIndex                   = 0;
			this.XLblMultiRecogConvertType.Tag                        = "MultiRecog_ConvertType";
			this.XLblMultiRecogConvertType.Text                       = "字種";

			this.XPnlSelectionOption.Controls.Add(this.XLstSelType);
			this.XPnlSelectionOption.Controls.Add(this.XLblSelType);
			this.XPnlSelectionOption.Location                    = new System.Drawing.Point(12, 218);
			this.XPnlSelectionOption.Name                        = "XPnlSelectionOption";
			this.XPnlSelectionOption.Size                        = new System.Drawing.Size(492, 25);
			this.XPnlSelectionOption.TabIndex                    = 8;
			this.XPnlSelectionOption.Visible                     = false;

			this.XLstSelType         .DropDownStyle               = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.XLstSelType         .FormattingEnabled           = true;
			this.XLstSelType         .Location                    = new System.Drawing.Point(86, 3);
			this.XLstSelType         .Name                        = "XLstSelType";
			this.XLstSelType         .Size                        = new System.Drawing.Size(153, 20);
			this.XLstSelType         .TabIndex                    = 1;
			this.XLstSelType         .Tag                         = "SelectionType";

			this.XLblSelType         .AutoSize                    = true;
			this.XLblSelType         .Location                    = new System.Drawing.Point(3, 6);
			this.XLblSelType         .Name                        = "XLblSelType";
			this.XLblSelType         .Size                        = new System.Drawing.Size(55, 12);
			this.XLblSelType         .TabIndex                    = 0;
			this.XLblSelType         .Tag                         = "SelectionItem_Type";
			this.XLblSelType         .Text                        = "選択タイプ";

			this.XPnlImageOption     .Controls.Add(this.XChkWithBackground);
			this.XPnlImageOption     .Controls.Add(this.XLstImageType);
			this.XPnlImageOption     .Controls.Add(this.XLblImageType);
			this.XPnlImageOption     .Location                    = new System.Drawing.Point(12, 187);
			this.XPnlImageOption     .Name                        = "XPnlImageOption";
			this.XPnlImageOption     .Size                        = new System.Drawing.Size(492, 25);
			this.XPnlImageOption     .TabIndex                    = 9;
			this.XPnlImageOption     .Visible                     = false;

			this.XChkWithBackground  .AutoSize                    = true;
			this.XChkWithBackground  .CheckAlign                  = System.Drawing.ContentAlignment.MiddleRight;
			this.XChkWithBackground  .Location                    = new System.Drawing.Point(247, 5);
			this.XChkWithBackground  .Name                        = "XChkWithBackground";
			this.XChkWithBackground  .Size                        = new System.Drawing.Size(72, 16);
			this.XChkWithBackground  .TabIndex                    = 6;
			this.XChkWithBackground  .Tag                         = "FreeHandItem_WithBackground";
			this.XChkWithBackground  .Text                        = "背景出力";
			this.XChkWithBackground  .UseVisualStyleBackColor     = true;
			
			this.XLstImageType       .DropDownStyle               = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.XLstImageType       .FormattingEnabled           = true;
			this.XLstImageType       .Location                    = new System.Drawing.Point(86, 3);
			this.XLstImageType       .Name                        = "XLstImageType";
			this.XLstImageType       .Size                        = new System.Drawing.Size(153, 20);
			this.XLstImageType       .TabIndex                    = 1;
			this.XLstImageType       .Tag                         = "FreeHandItem_Type";

			this.XLblImageType       .AutoSize                    = true;
			this.XLblImageType       .Location                    = new System.Drawing.Point(3, 6);
			this.XLblImageType       .Name                        = "XLblImageType";
			this.XLblImageType       .Size                        = new System.Drawing.Size(55, 12);
			this.XLblImageType       .TabIndex                    = 0;
			this.XLblImageType       .Tag                         = "FreeHandItem_Type";
			this.XLblImageType       .Text                        = "画像タイプ";

			this.XLblItemValue       .AutoSize                    = true;
			this.XLblItemValue       .Location                    = new System.Drawing.Point(12, 124);
			this.XLblItemValue       .Name                        = "XLblItemValue";
			this.XLblItemValue       .Size                        = new System.Drawing.Size(41, 12);
			this.XLblItemValue       .TabIndex                    = 10;
			this.XLblItemValue       .Tag                         = "ItemDataDialog_ItemValue";
			this.XLblItemValue       .Text                        = "項目値";

			this.XTxtItemOption      .Location                    = new System.Drawing.Point(257, 65);
			this.XTxtItemOption      .Name                        = "XTxtItemOption";
			this.XTxtItemOption      .Size                        = new System.Drawing.Size(168, 19);
			this.XTxtItemOption      .TabIndex                    = 5;
			this.XTxtItemOption      .Tag                         = "";
			this.XTxtItemOption      .Visible                     = false;
			this.XTxtItemOption      .Enter                      += new System.EventHandler(this.XTxtBox_Enter);
			
			this.XTxtItemValue       .Location                    = new System.Drawing.Point(98, 121);
			this.XTxtItemValue       .Name                        = "XTxtItemValue";
			this.XTxtItemValue       .Size                        = new System.Drawing.Size(327, 19);
			this.XTxtItemValue       .TabIndex                    = 11;
			this.XTxtItemValue       .Tag                         = "ItemDataDialog_ItemValue";
			this.XTxtItemValue       .Enter                      += new System.EventHandler(this.XTxtBox_Enter);
			
			this.XPnlMultiRecogOptionExtend.AutoSize                    = true;
			this.XPnlMultiRecogOptionExtend.AutoSizeMode                = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.XPnlMultiRecogOptionExtend.ConvertType                 = MRCConvertType.All;
			this.XPnlMultiRecogOptionExtend.Font                        = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((Byte)(128)));
			this.XPnlMultiRecogOptionExtend.Location                    = new System.Drawing.Point(12, 280);
			this.XPnlMultiRecogOptionExtend.MinimumSize                 = new System.Drawing.Size(2, 268);
			this.XPnlMultiRecogOptionExtend.Name                        = "XPnlMultiRecogOptionExtend";
			this.XPnlMultiRecogOptionExtend.Size                        = new System.Drawing.Size(492, 268);
			this.XPnlMultiRecogOptionExtend.TabIndex                    = 24;
			this.XPnlMultiRecogOptionExtend.Visible                     = false;
			
			this.AutoScaleDimensions                    = new System.Drawing.SizeF(6F, 12F);
			this.AutoScaleMode                          = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize                             = new System.Drawing.Size(518, 181);
			this.ControlBox                             = false;
			this.Controls.Add(this.XPnlMultiRecogOptionExtend);
			this.Controls.Add(this.XBtnDelete);
			this.Controls.Add(this.XBtnCancel);
			this.Controls.Add(this.XBtnOk);
			this.Controls.Add(this.XTxtItemValue);
			this.Controls.Add(this.XLblItemValue);
			this.Controls.Add(this.XLstItemType);
			this.Controls.Add(this.XLblItemType);
			this.Controls.Add(this.XTxtItemName);
			this.Controls.Add(this.XBtnAddPrefix);
			this.Controls.Add(this.XLblItemName);
			this.Controls.Add(this.XTxtItemBottom);
			this.Controls.Add(this.XTxtItemRight);
			this.Controls.Add(this.XTxtItemTop);
			this.Controls.Add(this.XTxtItemLeft);
			this.Controls.Add(this.XLblItemBottom);
			this.Controls.Add(this.XLblItemRight);
			this.Controls.Add(this.XLblItemTop);
			this.Controls.Add(this.XLblItemLeft);
			this.Controls.Add(this.XLblItemRange);
			this.Controls.Add(this.XPnlSingleRecogOption);
			this.Controls.Add(this.XLblItemOption);
			this.Controls.Add(this.XTxtItemOption);
			this.Controls.Add(this.XPnlImageOption);
			this.Controls.Add(this.XPnlSelectionOption);
			this.Controls.Add(this.XPnlMultiRecogOption);
			this.FormBorderStyle                        = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox                            = false;
			this.MinimizeBox                            = false;
			this.MinimumSize                            = new System.Drawing.Size(524, 187);
			this.Name                                   = "XDlgItemData";
			this.ShowIcon                               = false;
			this.ShowInTaskbar                          = false;
			this.StartPosition                          = System.Windows.Forms.FormStartPosition.Manual;
			this.Tag                                    = "";
			this.FormClosed                            += new System.Windows.Forms.FormClosedEventHandler(this.XDlgItemData_FormClosed);
			this.FontChanged                           += new System.EventHandler(this.XDlgItemData_FontChanged);
			this.Shown                                 += new System.EventHandler(this.XDlgItemData_Shown);
			this.MouseUp                               += new System.Windows.Forms.MouseEventHandler(this.XDlgItemData_MouseUp);
			this.MouseMove                             += new System.Windows.Forms.MouseEventHandler(this.XDlgItemData_MouseMove);
			this.MouseDown                             += new System.Windows.Forms.MouseEventHandler(this.XDlgItemData_MouseDown);

			this.XPnlSingleRecogOption   .ResumeLayout(false);
			this.XPnlSingleRecogOption   .PerformLayout();
			this.XPnlMultiRecogOption    .ResumeLayout(false);
			this.XPnlMultiRecogOption    .PerformLayout();
			this.XPnlSelectionOption     .ResumeLayout(false);
			this.XPnlSelectionOption     .PerformLayout();
			this.XPnlImageOption         .ResumeLayout(false);
			this.XPnlImageOption         .PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Button   XBtnCancel;
		private System.Windows.Forms.Button   XBtnOk;
		private System.Windows.Forms.Button   XBtnDelete;
		private System.Windows.Forms.Label    XLblItemRange;
		private System.Windows.Forms.Label    XLblItemLeft;
		private System.Windows.Forms.Label    XLblItemTop;
		private System.Windows.Forms.Label    XLblItemRight;
		private System.Windows.Forms.Label    XLblItemBottom;
		private System.Windows.Forms.TextBox  XTxtItemLeft;
		private System.Windows.Forms.TextBox  XTxtItemTop;
		private System.Windows.Forms.TextBox  XTxtItemRight;
		private System.Windows.Forms.TextBox  XTxtItemBottom;
		private System.Windows.Forms.Label    XLblItemName;
		private System.Windows.Forms.Button   XBtnAddPrefix;
		private System.Windows.Forms.TextBox  XTxtItemName;
		private System.Windows.Forms.Label    XLblItemType;
		private System.Windows.Forms.ComboBox XLstItemType;
		private System.Windows.Forms.Label    XLblItemOption;
		private System.Windows.Forms.Panel    XPnlSingleRecogOption;
		private System.Windows.Forms.ComboBox XLstSingleRecogConvertType;
		private System.Windows.Forms.Label    XLblSingleRecogConvertType;
		private System.Windows.Forms.Label    XLblSingleRecogCharCount;
		private System.Windows.Forms.Label    XLblSingleRecogCharCountUnitH;
		private System.Windows.Forms.TextBox  XTxtSingleRecogCharCountH;
		private System.Windows.Forms.Label    XLblSingleRecogCharCountH;
		private System.Windows.Forms.Label    XLblSingleRecogCharCountUnitV;
		private System.Windows.Forms.TextBox  XTxtSingleRecogCharCountV;
		private System.Windows.Forms.Label    XLblSingleRecogCharCountV;
		private System.Windows.Forms.Panel    XPnlMultiRecogOption;
		private System.Windows.Forms.ComboBox XLstMultiRecogConvertType;
		private System.Windows.Forms.Label    XLblMultiRecogConvertType;
		private System.Windows.Forms.Panel    XPnlSelectionOption;
		private System.Windows.Forms.Label    XLblSelType;
		private System.Windows.Forms.Panel    XPnlImageOption;
		private System.Windows.Forms.ComboBox XLstImageType;
		private System.Windows.Forms.Label    XLblImageType;
		private System.Windows.Forms.Label    XLblItemValue;
		private System.Windows.Forms.TextBox  XTxtItemOption;
		private System.Windows.Forms.TextBox  XTxtItemValue;
		private System.Windows.Forms.ToolTip  XTipItemData;
		private System.Windows.Forms.ComboBox XLstSelType;
		private System.Windows.Forms.Label    XLblMultiRecogCharCountUnitV;
		private System.Windows.Forms.TextBox  XTxtMultiRecogCharCountV;
		private System.Windows.Forms.Label    XLblMultiRecogCharCountV;
		private System.Windows.Forms.Label    XLblMultiRecogCharCountUnitH;
		private System.Windows.Forms.TextBox  XTxtMultiRecogCharCountH;
		private System.Windows.Forms.Label    XLblMultiRecogCharCountH;
		private System.Windows.Forms.CheckBox XChkWithBackground;
		private CPnlMultiRecogOption          XPnlMultiRecogOptionExtend;

		/// <summary>
		/// 直前に設定した項目データ
		/// </summary>
		private static LORRALORItemData m_BeforeItemData = new LORRALORItemData();

		/// <summary>
		/// Prefix プロパティが変更されたときのイベントハンドラ
		/// </summary>
		/// <param name="sender">
		/// イベントソース
		/// </param>
		/// <param name="e">
		/// ApplyEventArgs
		/// </param>
		public delegate void PrefixChangedEventHandler(Object sender, XDlgPrefix.ApplyEventArgs e);
	}
}
