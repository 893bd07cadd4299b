/*
 * Loads a template file and a set of DNT stroke files, runs recognition over every template item,
 * and writes the results to CSV, or to CSV and XML in silent mode. ShowChildForm loads the data:
 * it reads the template, appends one full copy of the template pages for each extra set of DNT
 * files, and keeps one CClsDNTPageData per file in the same index order as the pages. The
 * conversion handlers copy the DNT files with RenameCopy and then call DoConvert page by page,
 * which fills each item's OutputValue; SaveFile, CreateCsvFile and CreateXmlFile read those values
 * back in groups of OrgLORRALORPageCount pages. The image, list and summary child windows all
 * share the one LORRALORData object and the NowPage field. OldLORRALORData is the saved baseline
 * that the close prompts compare against.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using System.Drawing;
using System.Windows.Forms;
using System.Diagnostics;
using System.Xml.Serialization;
using System.Xml;

using LORRALOR.COMMON;
using LORRALOR.COMMON.DNT;

namespace CALLAVIA
{
	public partial class XFrmMain : CFrmMain
	{
		/// <summary>
		/// One name/value pair in the XML output. CreateXmlFile builds one list of these per
		/// record, and XmlSerializer writes each field under the element name given in its
		/// attribute.
		/// </summary>
		[Serializable]
		public class Item
        {
			/// <summary>
			/// Element name used for the item name when serialized.
			/// </summary>
			[XmlElement("項目名")]
			public string Name = string.Empty;
			/// <summary>
			/// Element name used for the converted value when serialized.
			/// </summary>
			[XmlElement("内容")]
			public string Value = string.Empty;

			/// <summary>
			/// XmlSerializer needs a public parameterless constructor to create instances of this
			/// type.
			/// </summary>
			public Item()
            {
				Name = string.Empty;
				Value = string.Empty;
            }

			/// <summary>
			/// Used by CreateXmlFile, which passes an item name or caption and its output string.
			/// </summary>
			public Item(string name, string value)
			{
				Name = name;
				Value = value;
			}
        }

		/// <summary>
		/// Working data. It holds the template pages plus any appended copies, one page per DNT
		/// file, and DoConvert writes its output values. The child windows are given this same
		/// object.
		/// </summary>
		LORRALORData LORRALORData = null;
		/// <summary>
		/// Baseline for the unsaved-change prompt in XFrmMain_FormClosing. It is cloned after a
		/// load and after a successful CSV write. Calibration changes are written into it as well,
		/// so margin edits alone never trigger the prompt.
		/// </summary>
		LORRALORData OldLORRALORData = null;
		/// <summary>
		/// Number of pages in the template as loaded. It is the number of pages that make up one
		/// CSV row or one XML record.
		/// </summary>
		int OrgLORRALORPageCount = 0;
		/// <summary>
		/// Set when a drop, the command line or the open dialog offers more DNT files than
		/// CClsSysInfo.DNTFileMaxCount; ShowChildForm then shows a notice.
		/// </summary>
		bool LimitOver = false;
		/// <summary>
		/// Child windows. Each is null while closed: its FormClosed handler disposes it and clears
		/// the reference, and the null checks throughout the form rely on this.
		/// </summary>
		XFrmLORRALORSummary FrmLORRALORSummary = null;
		XFrmImage FrmImage = null;
		XFrmList FrmList = null;
		/// <summary>
		/// One-based index of the page shown in the child windows; 0 means no page. Both
		/// NowPageChanged handlers keep it in step with the windows.
		/// </summary>
		int NowPage = 0;

		/// <summary>
		/// Backing field for Arguments; SilentConvert and its writers read the paths and offsets
		/// from it.
		/// </summary>
		private Arguments mArguments = null;

		/// <summary>
		/// Path of the template file; it stays set across DNT reloads, so a later drop of DNT files
		/// alone reuses it.
		/// </summary>
		string LORRALORInputFile = "";
		/// <summary>
		/// DNT file paths in page order, sorted by ShowChildForm; index i here is page i of
		/// LORRALORData.
		/// </summary>
		List<string> DNTInputFiles = new List<string>();
		/// <summary>
		/// Path of the last CSV written, by either the menu save or the silent writer.
		/// </summary>
		string CSVOutputFile = "";
		/// <summary>
		/// Parsed stroke data, one entry per DNT file. The entry for a missing or unparsable file
		/// is left empty so that indexes stay aligned with the pages.
		/// </summary>
		List<CClsDNTPageData> DNTPageData = new List<CClsDNTPageData>();

		/// <summary>
		/// True while this form closes or replaces a child window itself. The child FormClosed
		/// handlers then skip ClosedChildForms, which would otherwise discard all loaded data.
		/// </summary>
		bool m_bAppClosing = false;
		/// <summary>
		/// Set once at the start of each conversion; every row's timestamp column gets this same
		/// value.
		/// </summary>
		DateTime m_ConvertDateTime = DateTime.MinValue;
		/// <summary>
		/// Output folders. They default to the current directory, and CreateFolder sets them from
		/// the template path.
		/// </summary>
		string m_SaveDataFolder = "";
		string m_DNTSavedFolder = "";
		string m_ResultSavedFolder = "";
		string m_CSVSavedFolder = "";
		string m_IMGSavedFolder = "";

		/// <summary>
		/// Setting the arguments also hides the taskbar button when they ask for silent mode.
		/// </summary>
		public Arguments Arguments
		{
			set
			{
				mArguments = value;
				ShowInTaskbar = !mArguments.Silent;
			}
			get { return mArguments; }
		}

		/// <summary>
		/// Stores the command-line paths for XFrmMain_Shown, hides the base form's unused menu
		/// items, and moves the designer's menus into the main strip.
		/// </summary>
		public XFrmMain(string[] args)
        {
			InitializeComponent();

			Args = args;

            Font = SystemFonts.DefaultFont;
            // The form's Tag holds a caption key, and the window title is looked up from it.
            Text = CClsCaption.GetCaption(Tag);
            foreach (Control aControl in Controls)
            {
                CClsSystem.SetCaption(aControl, XTipMain);
            }

            XMnuCreate.Visible = false;
            XMnuSaveAll.Visible = false;
            XMnuSave.Visible = false;
            XMnuPageSetup.Visible = false;
            XMnuPreview.Visible = false;
            XMnuPrint.Visible = false;
            XMnuFileSeparator2.Visible = false;
            XMnuEdit.Visible = false;
            XMnuWindow.Visible = false;
            // The read-only list's hidden Edit menu would replace the hidden one here; Mono keeps
            // that merge after the list is disposed and then fails to show the next child window.
            XMnuMain.AllowMerge = false;

            // Stays disabled until one of the conversion handlers finishes.
            XMnuSaveAs.Enabled = false;

            CClsSystem.SetCaption(XMnuConvert, XTipMain);
            CClsSystem.SetCaption(XMnuStart, XTipMain);
            CClsSystem.SetCaption(XMnuConvertAll, XTipMain);
            CClsSystem.SetCaption(XMnuCalibration, XTipMain);
            CClsSystem.SetCaption(XMnuDividePage, XTipMain);
            // Enabled by ShowChildForm once DNT stroke data has been loaded.
            XMnuStart.Enabled = false;
            // Inserting an item into another ToolStrip moves it out of the hidden XMnuAdditional
            // strip. After the insert at index 0 below, the visible order is XMnuFile2, then
            // XMnuConvert, then XMnuDisplay.
            XMnuMain.Items.Insert(1, XMnuConvert);

            CClsSystem.SetCaption(XMnuDisplay, XTipMain);
            CClsSystem.SetCaption(XMnuDispLORRALORSummaryWindow, XTipMain);
            CClsSystem.SetCaption(XMnuDispImageWindow, XTipMain);
            CClsSystem.SetCaption(XMnuDispListWindow, XTipMain);
            // The summary window can be opened only when the system settings enable it.
            XMnuDispLORRALORSummaryWindow.Visible = CClsSysInfo.UseLORRALORSummary;
            XMnuMain.Items.Insert(2, XMnuDisplay);
            XMnuAdjust.Visible = false;
            XMnuWindowSeparator1.Visible = false;
            XMnuWindow.Visible = false;

			// These items belong to the base form, so their handlers are attached here instead of
			// in the designer code.
			XMnuOpen.Click += XMnuOpen_Click;
			XMnuSaveAs.Click += XMnuSaveAs_Click;
			XMnuOption.Click += XMnuOption_Click;
			XMnuAdjust.Click += XMnuAdjust_Click;

			CClsSystem.SetCaption(XMnuFile2, XTipMain);
			CClsSystem.SetCaption(XMnuOpenLORRALORFile, XTipMain);
			CClsSystem.SetCaption(XMnuOpenDNTFile, XTipMain);
			CClsSystem.SetCaption(XMnuSaveFile, XTipMain);
			CClsSystem.SetCaption(XMnuExit, XTipMain);
			CClsSystem.SetCaption(XMnuAppend, XTipMain);
			CClsSystem.SetCaption(XMnuCreateNewFile, XTipMain);

			XMnuFile.Visible = false;
			// XMnuFile2 replaces the hidden base File menu at the front of the strip.
			XMnuMain.Items.Insert(0, XMnuFile2);
		}

        /// <summary>
        /// Saves the window geometry for the next start. Size and location are stored only in the
        /// Normal state, so minimized or maximized bounds never overwrite them. With saving turned
        /// off, int.MinValue is stored as the marker that XFrmMain_Shown treats as "no saved
        /// value".
        /// </summary>
        private void XFrmMain_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (XClsAppInfo.SaveWindowPos == true)
            {
                if (WindowState == FormWindowState.Normal)
                {
                    XClsAppInfo.WindowSize = this.Size;
                    XClsAppInfo.WindowLocation = this.Location;
                }
            }
            else
            {
                XClsAppInfo.WindowSize = new Size(int.MinValue, int.MinValue);
                XClsAppInfo.WindowLocation = new Point(int.MinValue, int.MinValue);
            }
            if (XClsAppInfo.SaveWindowPos == true)
            {
                XClsAppInfo.WindowState = WindowState;
            }
            XClsAppInfo.PutAppInfo();
        }

		/// <summary>
		/// Accepts either a file list or text with one path per line. When both are present, the
		/// text replaces the file list. Only existing files with the template or DNT extension are
		/// used, and if several templates are dropped the last one wins.
		/// </summary>
		private void XFrmMain_DragDrop(object sender, DragEventArgs e)
		{
			if (e.Data.GetDataPresent(DataFormats.FileDrop) ||
					e.Data.GetDataPresent(DataFormats.Text))
			{
				string[] InputFilePaths = new string[0];

				if (e.Data.GetDataPresent(DataFormats.FileDrop))
				{
					InputFilePaths = (string[])e.Data.GetData(DataFormats.FileDrop);
				}
				if (e.Data.GetDataPresent(DataFormats.Text))
				{
					string FilePath = e.Data.GetData(DataFormats.Text).ToString();
					InputFilePaths = FilePath.Split(new char[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				}

				// The first DNT file in a drop clears the earlier list, so a drop replaces the set
				// instead of adding to it. Files past the cap are dropped: with a maximum of 2 and
				// 3 DNT files dropped, 2 are kept and LimitOver is set.
				bool IsFirst = true;
				foreach (string FilePath in InputFilePaths)
				{
					// GetExtension includes the leading dot, and both sides are lower-cased, so
					// the match ignores case.
					string Extension = Path.GetExtension(FilePath).ToLower();
					if (Extension == CClsSysInfo.LORRALORFileExt.ToLower() &&
							File.Exists(FilePath) == true)
					{
						XClsAppInfo.LORRALORInitialDirectory = Path.GetDirectoryName(FilePath);
						LORRALORInputFile = FilePath;
					}
					if (Extension == CClsSysInfo.DNTFileExt.ToLower() &&
							File.Exists(FilePath) == true)
					{
						XClsAppInfo.DNTInitialDirectory = Path.GetDirectoryName(FilePath);
						if (IsFirst == true)
						{
							DNTInputFiles.Clear();
						}
						IsFirst = false;
						if (DNTInputFiles.Count < CClsSysInfo.DNTFileMaxCount)
						{
							DNTInputFiles.Add(FilePath);
						}
						else
						{
							LimitOver = true;
						}
					}
				}

				// A load starts only when a template is known, either from this drop or an earlier
				// one, and at least one DNT file is listed.
				if (string.IsNullOrEmpty(LORRALORInputFile) == false &&
						DNTInputFiles.Count > 0)
				{
					CreateFolder();
					ShowChildForm();
				}
			}
		}

		/// <summary>
		/// Shows the copy cursor as soon as any path has the template or DNT extension. It does not
		/// check that the file exists; XFrmMain_DragDrop does that.
		/// </summary>
		private void XFrmMain_DragEnter(object sender, DragEventArgs e)
		{
			e.Effect = DragDropEffects.None;
			if (e.Data.GetDataPresent(DataFormats.FileDrop) ||
					e.Data.GetDataPresent(DataFormats.Text))
			{
				string[] InputFilePaths = new string[0];
				if (e.Data.GetDataPresent(DataFormats.FileDrop))
				{
					InputFilePaths = (string[])e.Data.GetData(DataFormats.FileDrop);
				}
				if (e.Data.GetDataPresent(DataFormats.Text))
				{
					string FilePath = e.Data.GetData(DataFormats.Text).ToString();
					InputFilePaths = FilePath.Split(new char[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				}

				foreach (string FilePath in InputFilePaths)
				{
					string Extension = Path.GetExtension(FilePath).ToLower();
					if (Extension == CClsSysInfo.LORRALORFileExt.ToLower() ||
							Extension == CClsSysInfo.DNTFileExt.ToLower())
					{
						e.Effect = DragDropEffects.Copy;
						return;
					}
				}
			}
		}

		/// <summary>
		/// Restores the saved size and location, or else uses 90% of the working area centred. For
		/// example, a 1920x1040 area gives 1728x936 at left 96, top 52. It then treats the
		/// command-line paths the same way as a drop.
		/// </summary>
		private void XFrmMain_Shown(object sender, EventArgs e)
		{
            if (XClsAppInfo.SaveWindowPos == true &&
                    XClsAppInfo.WindowSize.Width != int.MinValue &&
                    XClsAppInfo.WindowSize.Height != int.MinValue)
            {
                this.Size = XClsAppInfo.WindowSize;
            }
            else
            {
                Rectangle Area = Screen.GetWorkingArea(this);
                this.Size = new Size((int)(Area.Width * 0.9), (int)(Area.Height * 0.9));
            }
            if (XClsAppInfo.SaveWindowPos == true &&
                XClsAppInfo.WindowLocation.X != int.MinValue &&
                XClsAppInfo.WindowLocation.Y != int.MinValue)
            {
                this.Location = XClsAppInfo.WindowLocation;
            }
            else
            {
                this.Left = (Screen.GetWorkingArea(this).Width - this.Width) / 2;
                this.Top = (Screen.GetWorkingArea(this).Height - this.Height) / 2;
            }
            if (XClsAppInfo.SaveWindowPos == true)
            {
                this.WindowState = XClsAppInfo.WindowState;
            }

			// Same selection rules as XFrmMain_DragDrop: the last template wins, the first DNT
			// file clears the list, and the file cap applies.
			bool IsFirst = true;
			foreach (string FilePath in Args)
			{
				string Extension = Path.GetExtension(FilePath).ToLower();
				if (Extension == CClsSysInfo.LORRALORFileExt.ToLower() &&
						File.Exists(FilePath) == true)
				{
					XClsAppInfo.LORRALORInitialDirectory = Path.GetDirectoryName(FilePath);
					LORRALORInputFile = FilePath;
				}
				if (Extension == CClsSysInfo.DNTFileExt.ToLower() &&
						File.Exists(FilePath) == true)
				{
					XClsAppInfo.DNTInitialDirectory = Path.GetDirectoryName(FilePath);
					if (IsFirst == true)
					{
						DNTInputFiles.Clear();
					}
					IsFirst = false;
					if (DNTInputFiles.Count < CClsSysInfo.DNTFileMaxCount)
					{
						DNTInputFiles.Add(FilePath);
					}
					else
					{
						LimitOver = true;
					}
				}
			}

			if (string.IsNullOrEmpty(LORRALORInputFile) == false &&
					DNTInputFiles.Count > 0)
			{
				CreateFolder();
				ShowChildForm();
			}
		}
		
		/// <summary>
		/// Shared close check. The child windows' FormClosing handlers call it too, passing the
		/// child as sender. It asks only when the user is closing and the data differs from the
		/// baseline, and the default button is No. An object whose exact runtime type is Form
		/// returns at once; subclasses such as this form do not match.
		/// </summary>
		private void XFrmMain_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if(sender.GetType() == typeof(System.Windows.Forms.Form))
			{
				return;
			}

			if(e.CloseReason == CloseReason.UserClosing &&
				LORRALORData !=null && OldLORRALORData != null && LORRALORData.Equals(OldLORRALORData) == false)
			{
				string Message;
				Form TheForm = (Form)sender;
				// The main form and the child windows get different messages.
				if(TheForm.Name == "XFrmMain")
				{
					Message = CClsCaption.GetCaption("CALLAVIA_NoSaved");
				}
				else
				{
					Message = CClsCaption.GetCaption("CALLAVIA_AskChildFormClose");
				}
				DialogResult Result = MessageBox.Show(this, Message,
					this.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
				
				if(Result == DialogResult.No)
				{
					e.Cancel = true;
				}
			}
		}
		
		public void XMnuOpen_Click(System.Object sender, System.EventArgs e)
		{
		}
		
		/// <summary>
		/// Writes a new CSV file with a header row; XMnuAppend_Click calls the same method with
		/// Append set.
		/// </summary>
		public void XMnuSaveAs_Click(System.Object sender, System.EventArgs e)
		{
			SaveFile(false);
		}
		
		/// <summary>
		/// Confirms, asks for the CSV path, builds the header (only for a new file) and the data
		/// rows in memory, then writes them all in Shift-JIS. A failure while writing is shown in a
		/// message box, and OldLORRALORData is left unchanged.
		/// </summary>
		private void SaveFile(bool Append)
		{
			DialogResult Result;
			Result = MessageBox.Show(this, CClsCaption.GetCaption("CALLAVIA_SaveReady"),
				this.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			if (Result != DialogResult.Yes)
			{
				return;
			}
			
			XDlgCsvSelect.Title = CClsCaption.GetCaption("CALLAVIA_CSVFileDialogCaption");
			XDlgCsvSelect.Filter = CClsCaption.GetCaption("CALLAVIA_CSVFileDialogFilter");
			XDlgCsvSelect.DefaultExt = CClsSysInfo.CSVFileExt;
			XDlgCsvSelect.InitialDirectory = XClsAppInfo.CSVInitialDirectory;
			XDlgCsvSelect.FileName = LORRALORData.LORRALORName;
            // When appending, overwriting is expected; choosing a file that does not exist asks
            // whether to create it.
            XDlgCsvSelect.OverwritePrompt = !Append;
            XDlgCsvSelect.CreatePrompt = Append;

            if (XDlgCsvSelect.ShowDialog(this) != DialogResult.OK)
			{
				return;
			}
			XStaStatus.Text = CClsCaption.GetCaption("CALLAVIA_FileSaving");
			Application.DoEvents();
			this.Cursor = Cursors.WaitCursor;
			
			// The maximum is the item count over all pages plus one; the data-row loop adds one
			// step per item.
			XStaProgressBar.Maximum = 0;
			foreach (LORRALORPageData PageData in LORRALORData.PageData)
			{
				XStaProgressBar.Maximum += PageData.ItemCount;
			}
            XStaProgressBar.Maximum += 1;
            XStaProgressBar.Minimum = 0;
			XStaProgressBar.Value = 0;
			XStaProgressBar.Visible = true;

			string csvCaption = "";

			// An appended file already has its header, so the header is built only for a new file.
			if (!Append)
			{
				//csv 見出し行作成
				for (int i = 0; i < OrgLORRALORPageCount; i++)
				{
					if (i == 0 && LORRALORData.PutTimestampToCSV) //変換日時を出力するかどうか
					{
						if (csvCaption != "")
						{
							csvCaption += ",";
						}
						csvCaption += ParseCsvFormat(LORRALORData.TimestampCaption);
					}
					if (i == 0 && LORRALORData.PutFilenameToCSV) //帳票ファイル名を出力するかどうか
					{
						if (csvCaption != "")
						{
							csvCaption += ",";
						}
						csvCaption += ParseCsvFormat(LORRALORData.DNTFileCaption);
					}

					for (int k = 0; k < LORRALORData.PageData[i].ItemCount; k++)
					{
						if (csvCaption != "")
						{
							csvCaption += ",";
						}
						// Only the file-name part of the item name goes into the header.
						string ItemName = Path.GetFileName(LORRALORData.PageData[i].ItemData[k].ItemName);
						csvCaption += ParseCsvFormat(ItemName);
					}
				}
			}
			
			//csv データ行作成
			List<string> CSVLines = new List<string>();
			string CSVLine = "";
			// Each row starts with the optional timestamp and DNT file name of the first page in
			// its set. A separator is added before each page's items only when the row is not
			// empty. For example, with the timestamp on, page items a,b,c and then d,e produce
			// ts,a,b,c,d,e.
			for (int i = 0; i < LORRALORData.PageCount; i++)
			{
				if (i % OrgLORRALORPageCount == 0 && LORRALORData.PutTimestampToCSV) //変換日時を出力するかどうか
				{
					if (CSVLine != "")
					{
						CSVLine += ",";
					}
					string DateTimeStr = m_ConvertDateTime.ToString("yyyy/MM/dd HH:mm:ss");
					CSVLine += ParseCsvFormat(DateTimeStr);
				}
				if (i % OrgLORRALORPageCount == 0 && LORRALORData.PutFilenameToCSV) //帳票ファイル名を出力するかどうか
				{
					if (CSVLine != "")
					{
						CSVLine += ",";
					}
					string DNTPageFilename = LORRALORData.PageData[i].DNTFileName;
					CSVLine += ParseCsvFormat(DNTPageFilename);
				}

				if (CSVLine != "")
				{
					CSVLine += ",";
				}
				for (int k = 0; k < LORRALORData.PageData[i].ItemCount; k++)
				{
					if (k > 0)
					{
						CSVLine += ",";
					}
					string Value = LORRALORData.PageData[i].ItemData[k].OutputValue;
					CSVLine += ParseCsvFormat(Value);
					XStaProgressBar.Value += 1;
				}
				// Rows are split every OrgLORRALORPageCount pages, so each appended template set
				// becomes one CSV row. A trailing partial set is flushed after the loop.
				if ((i + 1) % OrgLORRALORPageCount == 0)
				{
					CSVLines.Add(CSVLine);
					CSVLine = "";
				}
			}
			// Flushes the trailing partial set, for example the last row when 5 pages are grouped
			// in sets of 2.
			if (CSVLine != "")
			{
				CSVLines.Add(CSVLine);
			}

			// The chosen folder is remembered before the write, so it is kept even if the write
			// fails.
			XClsAppInfo.CSVInitialDirectory = Path.GetDirectoryName(XDlgCsvSelect.FileName);
			try
			{
				CSVOutputFile = XDlgCsvSelect.FileName;
				Encoding enc = Encoding.GetEncoding("shift-jis");
				// The second argument makes StreamWriter append to an existing file, or create it,
				// instead of replacing it.
				using (StreamWriter sw = new StreamWriter(CSVOutputFile, Append, enc))
				{
					if (csvCaption != "")
					{
						sw.WriteLine(csvCaption);
					}
					foreach(string TheCSVLine in CSVLines)
					{
						sw.WriteLine(TheCSVLine);
					}
				}
				// Resetting the baseline makes the close prompt treat the data as saved, so it
				// follows a completed write only.
				OldLORRALORData = LORRALORData.Clone();
				MessageBox.Show(this, CClsCaption.GetCaption("CALLAVIA_SaveComplate"),
					this.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }
			catch(Exception ex)
			{
				MessageBox.Show(this, ex.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
			// Runs after both success and failure.
			XStaProgressBar.Visible = false;
			this.Cursor = Cursors.Default;

        }

		/// <summary>
		/// Formats one CSV field. A null value becomes empty and each double quote is doubled. The
		/// field is then quoted when it contains a comma, a quote or the Environment.NewLine
		/// sequence. Example: He said "hi", ok becomes "He said ""hi"", ok".
		/// </summary>
		private string ParseCsvFormat(string value)
		{
			string RetValue = value;
			if (RetValue == null)
			{
				RetValue = "";
			}
			if (RetValue.IndexOf('"') != -1)
			{
				RetValue = RetValue.Replace("\"", "\"\"");
			}
			if (RetValue.IndexOf(',') != -1 ||
					RetValue.IndexOf('"') != -1 ||
					RetValue.IndexOf(Environment.NewLine) != -1)
			{
				RetValue = "\"" + RetValue + "\"";
			}
			return RetValue;
		}

		/// <summary>
		/// Opens the calibration dialog for the current page. NowPage is one-based, so 0 means no
		/// page is shown and the method does nothing. The dialog's Apply event can apply values
		/// while it is open, and OK applies the final values once more.
		/// </summary>
		private void XMnuCalibration_Click(System.Object sender, System.EventArgs e)
		{
			if (NowPage == 0 || NowPage > LORRALORData.PageCount)
			{
				return;
			}
			int PageIndex = NowPage - 1;

			XDlgCalibration Dlg = new XDlgCalibration();
			Dlg.Horizontal = LORRALORData.PageData[PageIndex].MarginX;
			Dlg.Vertical = LORRALORData.PageData[PageIndex].MarginY;
			Dlg.Apply += new XDlgCalibration.ApplyEventHandler(XDlgCalibration_Apply);
			DialogResult Result = Dlg.ShowDialog(this);
			Application.DoEvents();
			if (Result == DialogResult.OK)
			{
				XDlgCalibration.ApplyEventArgs Arg = new XDlgCalibration.ApplyEventArgs();
				Arg.Horizontal = Dlg.Horizontal;
				Arg.Vertical = Dlg.Vertical;
                Arg.CurrentPageOnly = Dlg.CurrentPageOnly;
                // Passing a null sender applies the dialog's final values through the same handler
                // as its Apply event.
                XDlgCalibration_Apply(null, Arg);

				//標準設定に保存
                if (Dlg.SaveToDefault == true &&
                        File.Exists(LORRALORData.PageData[PageIndex].DNTFileName))
                {
                    CClsFileParser FileParser = new CClsFileParser();
                    FileParser.SetFileName(LORRALORData.PageData[PageIndex].DNTFileName);
                    if (FileParser.DoParse() == true)
                    {
                        INK_FILE_HEADER InfHeader = FileParser.GetHeaderInfo();
                        if (InfHeader.lPageW > 16500)
                        {
                            switch(InfHeader.lRotation)
                            {
                                case 0:
                                case 2:
                                    CClsSysInfo.A4MarginLeft = LORRALORData.PageData[PageIndex].MarginY;
                                    CClsSysInfo.A4MarginTop = LORRALORData.PageData[PageIndex].MarginX;
                                    break;
                                case 1:
                                case 3:
                                    CClsSysInfo.A4MarginTop = LORRALORData.PageData[PageIndex].MarginY;
                                    CClsSysInfo.A4MarginLeft = LORRALORData.PageData[PageIndex].MarginX;
                                    break;
                            }
                        }
                        else
                        {
                            switch (InfHeader.lRotation)
                            {
                                case 0:
                                case 2:
                                    CClsSysInfo.A5MarginLeft = LORRALORData.PageData[PageIndex].MarginY;
                                    CClsSysInfo.A5MarginTop = LORRALORData.PageData[PageIndex].MarginX;
                                    break;
                                case 1:
                                case 3:
                                    CClsSysInfo.A5MarginTop = LORRALORData.PageData[PageIndex].MarginY;
                                    CClsSysInfo.A5MarginLeft = LORRALORData.PageData[PageIndex].MarginX;
                                    break;
                            }
                        }
                        CClsSysInfo.PutSysInfo();
                    }
                }
			}
		}

		/// <summary>
		/// Applies absolute margins to the current page, or to every page. Each margin is written
		/// to both the data and the baseline, and into CalibrationList under the page's DNT file
		/// name, adding or replacing the entry. The settings are then persisted and the image
		/// window is redrawn.
		/// </summary>
		private void XDlgCalibration_Apply(object sender, XDlgCalibration.ApplyEventArgs e)
		{
			this.Cursor = Cursors.WaitCursor;

			int PageIndex = NowPage - 1;
			if (e.CurrentPageOnly == true)
			{
				LORRALORData.PageData[PageIndex].MarginX = e.Horizontal;
				LORRALORData.PageData[PageIndex].MarginY = e.Vertical;
                OldLORRALORData.PageData[PageIndex].MarginX = e.Horizontal;
                OldLORRALORData.PageData[PageIndex].MarginY = e.Vertical;

                string FileName = LORRALORData.PageData[PageIndex].DNTFileName;
				SizeF theValue = new SizeF(e.Horizontal, e.Vertical);
				if (XClsAppInfo.CalibrationList.ContainsKey(FileName) == true)
				{
					XClsAppInfo.CalibrationList[FileName] = theValue;
				}
				else
				{
					XClsAppInfo.CalibrationList.Add(FileName, theValue);
				}
			}
			else
			{
				for (int i = 0; i < LORRALORData.PageCount; i++)
				{
					LORRALORData.PageData[i].MarginX = e.Horizontal;
					LORRALORData.PageData[i].MarginY = e.Vertical;
                    OldLORRALORData.PageData[i].MarginX = e.Horizontal;
                    OldLORRALORData.PageData[i].MarginY = e.Vertical;

                    string FileName = LORRALORData.PageData[i].DNTFileName;
					SizeF theValue = new SizeF(e.Horizontal, e.Vertical);
					if (XClsAppInfo.CalibrationList.ContainsKey(FileName) == true)
					{
						XClsAppInfo.CalibrationList[FileName] = theValue;
					}
					else
					{
						XClsAppInfo.CalibrationList.Add(FileName, theValue);
					}
				}
			}
			XClsAppInfo.PutAppInfo();

			if (FrmImage != null)
			{
				FrmImage.Refresh();
			}
			this.Cursor = Cursors.Default;
		}

		/// <summary>
		/// Converts every page. RenameCopy first copies all DNT files into the saved folder and
		/// points the pages at the copies. DoConvert then fills the outputs page by page, and the
		/// list window is reopened or refreshed at the page it was showing.
		/// </summary>
		private void XMnuConvertAll_Click(System.Object sender, System.EventArgs e)
		{
			DialogResult Result;
			Result = MessageBox.Show(this, CClsCaption.GetCaption("CALLAVIA_ConvertReady"),
				this.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			if (Result != DialogResult.Yes)
			{
				return;
			}

			XStaStatus.Alignment = ToolStripItemAlignment.Right;
            XStaProgressBar.Alignment = ToolStripItemAlignment.Right;
			Application.DoEvents();
			XStaStatus.Text = CClsCaption.GetCaption("CALLAVIA_Converting");

			this.Cursor = Cursors.WaitCursor;
			if (FrmImage != null)
			{
				FrmImage.Cursor = Cursors.WaitCursor;
			}
			if (FrmList != null)
			{
				FrmList.Cursor = Cursors.WaitCursor;
			}
			if (FrmLORRALORSummary != null)
			{
				FrmLORRALORSummary.Cursor = Cursors.WaitCursor;
			}

			// An index of -1 tells RenameCopy to copy every DNT file.
			RenameCopy(-1);

			m_ConvertDateTime = DateTime.Now;
			
			// The list window's page, restored there after conversion.
			int ListPage = 1;
			if (FrmList != null)
			{
				ListPage = FrmList.NowPage;
			}
			else if (FrmImage != null)
			{
				ListPage = FrmImage.NowPage;
			}

			XStaProgressBar.Minimum = 0;
			XStaProgressBar.Maximum = 0;

			// Ends any output-value edit in the list before DoConvert rewrites the values.
			if (FrmList != null && FrmList.NowOutputValueEditing == true )
            {
				FrmList.NowOutputValueEditing = false;
            }

			// The progress range is the total item count, because DoConvert advances the bar once
			// per item.
			for (int i = 0; i < LORRALORData.PageCount; i++)
			{
				XStaProgressBar.Maximum += LORRALORData.PageData[i].ItemCount;
			}
			XStaProgressBar.Value = 0;
			XStaProgressBar.Visible = true;

			bool IsSuccess = true;
			for (int i = 0; i < LORRALORData.PageCount; i++)
			{
				Application.DoEvents();
				// Padding pages have no stroke data. For example, a 2-page template with 3 DNT
				// files gives 4 pages but 3 stroke entries, so page 4 is skipped and the warning
				// message is shown.
				if (i < DNTPageData.Count)
				{
					DoConvert(LORRALORData.PageData[i], DNTPageData[i]);
				}
				else
				{
					IsSuccess = false;
				}
				Application.DoEvents();
			}

			if (FrmList == null)
			{
				ShowListForm();
			}
			else
			{
				FrmList.NowPage = ListPage;
				FrmList.Refresh();
			}

			this.Cursor = Cursors.Default;
			string Message;
			if (IsSuccess == true)
			{
				Message = CClsCaption.GetCaption("CALLAVIA_ConvertComplate");
			}
			else
			{
				Message = CClsCaption.GetCaption("CALLAVIA_ConvertWarning");
			}
			MessageBox.Show(this,
				Message,
				this.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
			XStaStatus.Alignment = ToolStripItemAlignment.Left;
			XMnuSaveAs.Enabled = true;
			XStaProgressBar.Visible = false;
			if (FrmImage != null)
			{
				FrmImage.Cursor = Cursors.Default;
			}
			if (FrmList != null)
			{
				FrmList.Cursor = Cursors.Default;
			}
			if (FrmLORRALORSummary != null)
			{
				FrmLORRALORSummary.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Converts only the page shown in the list window, or in the image window if the list is
		/// closed, and copies only that page's DNT file.
		/// </summary>
		private void XMnuStart_Click(System.Object sender, System.EventArgs e)
		{
			int ListPage = 1;
			if (FrmList != null)
			{
				ListPage = FrmList.NowPage;
			}
			else if (FrmImage != null)
			{
				ListPage = FrmImage.NowPage;
			}

			// A padding page has an empty DNT file name. ShowChildForm assigns file i to page i,
			// so a non-empty name means index i also exists in DNTPageData.
			if (string.IsNullOrEmpty(LORRALORData.PageData[ListPage - 1].DNTFileName))
            {
				MessageBox.Show(this, CClsCaption.GetCaption("CALLAVIA_DNTFileNotRead"),
					this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
				return;
			}

			DialogResult Result;
			Result = MessageBox.Show(this, CClsCaption.GetCaption("CALLAVIA_StartReady"),
				this.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			if (Result != DialogResult.Yes)
			{
				return;
			}

			XStaStatus.Alignment = ToolStripItemAlignment.Right;
			Application.DoEvents();
			XStaStatus.Text = CClsCaption.GetCaption("CALLAVIA_Converting");

			this.Cursor = Cursors.WaitCursor;
			if (FrmImage != null)
			{
				FrmImage.Cursor = Cursors.WaitCursor;
			}
			if (FrmList != null)
			{
				FrmList.Cursor = Cursors.WaitCursor;
			}
			if (FrmLORRALORSummary != null)
			{
				FrmLORRALORSummary.Cursor = Cursors.WaitCursor;
			}

			XStaProgressBar.Minimum = 0;
			XStaProgressBar.Maximum = 0;
			XStaProgressBar.Maximum += LORRALORData.PageData[ListPage - 1].ItemCount;
			XStaProgressBar.Visible = true;

			// Copies only the file at this index.
			RenameCopy(ListPage - 1);

			m_ConvertDateTime = DateTime.Now;

			if (FrmList != null && FrmList.NowOutputValueEditing == true)
            {
				FrmList.NowOutputValueEditing = false;
            }

			int i = ListPage - 1;
			Application.DoEvents();
			DoConvert(LORRALORData.PageData[i], DNTPageData[i]);

			if (FrmList != null)
            {
				FrmList.NowPage = ListPage;
            }

			try
			{
				if (FrmList == null)
				{
					ShowListForm();
				}
				else
				{
					FrmList.Refresh();
				}
				
				this.Cursor = Cursors.Default;
				MessageBox.Show(this, CClsCaption.GetCaption("CALLAVIA_ConvertComplate"),
					this.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				XStaStatus.Alignment = ToolStripItemAlignment.Left;
				XMnuSaveAs.Enabled = true;
				XStaProgressBar.Visible = false;
				if (FrmImage != null)
				{
					FrmImage.Cursor = Cursors.Default;
				}
				if (FrmList != null)
				{
					FrmList.Cursor = Cursors.Default;
				}
				if (FrmLORRALORSummary != null)
				{
					FrmLORRALORSummary.Cursor = Cursors.Default;
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Runs HCCDIV.EXE from the executable's folder with quoted paths and waits for it to exit.
		/// The paths are the startup arguments if there were any, or else the current template
		/// followed by the DNT files. The DNT list is then cleared and the template reloaded, and
		/// the open-DNT dialog is raised so the user chooses the files to use next.
		/// </summary>
		private void XMnuDividePage_Click(object sender, EventArgs e)
		{
			bool WaitForExit = true;
			Cursor = Cursors.WaitCursor;
			string FileName = Path.Combine(CClsPath.ExePath, "HCCDIV.EXE");
			if (File.Exists(FileName) == true)
			{
				string Arg = "";
				foreach (string FilePath in Args)
				{
					Arg += ("\"" + FilePath + "\" ");
				}
				// With no startup arguments, the current template and DNT files are passed
				// instead.
				if (Arg == "")
                {
					Arg += ("\"" + LORRALORInputFile + "\" ");
					foreach (string FilePath in DNTInputFiles)
					{
						Arg += ("\"" + FilePath + "\" ");
					}
				}
				DNTInputFiles.Clear();

				Process Div;
				Div = Process.Start(FileName, Arg);
				if (WaitForExit == true)
				{
					Div.WaitForExit();
				}
			}
			// This runs even when the executable is missing, and then reloads with an empty DNT
			// list.
			ShowChildForm();
			if (WaitForExit == true)
			{
				XMnuOpenDNTFile.PerformClick();
			}
		}

		/// <summary>
		/// These three handlers open their window only when it is closed; an open window is left as
		/// it is.
		/// </summary>
		private void XMnuDispLORRALORSummaryWindow_Click(object sender, EventArgs e)
		{
			if (FrmLORRALORSummary == null)
			{
				ShowLORRALORSummaryForm();
			}
		}

		private void XMnuDispImageWindow_Click(object sender, EventArgs e)
		{
			if(FrmImage == null)
            {
				ShowImageForm();
			}
		}

		private void XMnuDispListWindow_Click(object sender, EventArgs e)
		{
			if(FrmList == null)
            {
				ShowListForm();
			}
		}

		/// <summary>
		/// Copies the settings into the options dialog and back on OK. If the list window is open,
		/// it then re-applies the column order and sorting.
		/// </summary>
		public void XMnuOption_Click(System.Object sender, System.EventArgs e)
		{
			XDlgOption Dlg = new XDlgOption();
			Dlg.DNTInitialDirectory = XClsAppInfo.DNTInitialDirectory;
			Dlg.LORRALORInitialDirectory = XClsAppInfo.LORRALORInitialDirectory;
			Dlg.CSVInitialDirectory = XClsAppInfo.CSVInitialDirectory;
            Dlg.SaveWindowPos = XClsAppInfo.SaveWindowPos;
			Dlg.RenameRoleAddDate = XClsAppInfo.DNTFileAddDate;
			Dlg.RenameRoleAddTime = XClsAppInfo.DNTFileAddTime;
			Dlg.SaveSortOrder = XClsAppInfo.SaveAttributeFormSortOrder;
			Dlg.SortOrder = XClsAppInfo.AttributeFormSortOrder;
			Dlg.SortKey = XClsAppInfo.AttributeFormSortKey;
			Dlg.SaveDisplayOrder = XClsAppInfo.SaveAttributeFormDisplayOrder;
			Dlg.ShowItemName = XClsAppInfo.AttributeFormShowItemName;
			Dlg.ShowOutputValue = XClsAppInfo.AttributeFormShowOutputValue;
			Dlg.ShowItemRange = XClsAppInfo.AttributeFormShowItemRange;
			Dlg.ShowItemType = XClsAppInfo.AttributeFormShowItemType;
			Dlg.ShowItemOption = XClsAppInfo.AttributeFormShowItemOption;
			Dlg.ShowItemValue = XClsAppInfo.AttributeFormShowItemValue;
			Dlg.DisplayIndex = XClsAppInfo.AttributeFormDisplayIndex;
			if (Dlg.ShowDialog(this) == DialogResult.OK)
			{
				XClsAppInfo.DNTInitialDirectory = Dlg.DNTInitialDirectory;
				XClsAppInfo.LORRALORInitialDirectory = Dlg.LORRALORInitialDirectory;
				XClsAppInfo.CSVInitialDirectory = Dlg.CSVInitialDirectory;
                XClsAppInfo.SaveWindowPos = Dlg.SaveWindowPos;
                XClsAppInfo.DNTFileAddDate = Dlg.RenameRoleAddDate;
				XClsAppInfo.DNTFileAddTime = Dlg.RenameRoleAddTime;
				XClsAppInfo.SaveAttributeFormSortOrder = Dlg.SaveSortOrder;
				XClsAppInfo.AttributeFormSortOrder = Dlg.SortOrder;
				XClsAppInfo.AttributeFormSortKey = Dlg.SortKey;
				XClsAppInfo.SaveAttributeFormDisplayOrder = Dlg.SaveDisplayOrder;
				XClsAppInfo.AttributeFormShowItemName = Dlg.ShowItemName;
				XClsAppInfo.AttributeFormShowOutputValue = Dlg.ShowOutputValue;
				XClsAppInfo.AttributeFormShowItemRange = Dlg.ShowItemRange;
				XClsAppInfo.AttributeFormShowItemType = Dlg.ShowItemType;
				XClsAppInfo.AttributeFormShowItemOption = Dlg.ShowItemOption;
				XClsAppInfo.AttributeFormShowItemValue = Dlg.ShowItemValue;
				XClsAppInfo.AttributeFormDisplayIndex = Dlg.DisplayIndex;
				if (FrmList != null)
                {
					FrmList.SetDisplayIndex();
					ItemDataCompare Comp = new ItemDataCompare();
					Comp.Key = XClsAppInfo.AttributeFormSortKey;
					Comp.Order = XClsAppInfo.AttributeFormSortOrder;
					// A sort order of None means unsorted, which is shown as the original item
					// order ascending.
					if (Comp.Order == SortOrder.None)
					{
						Comp.Key = ItemDataCompare.SortKey.OriginalOrder;
						Comp.Order = SortOrder.Ascending;
					}
					FrmList.DoSorting(Comp);
					FrmList.Refresh();
				}
			}
			Dlg.Dispose();
			Dlg = null;
			GC.Collect();
		}
		
		/// <summary>
		/// Sets up the shared open dialog for one template file; the caller reads
		/// XDlgPdfOpen.FileName afterwards.
		/// </summary>
		private DialogResult GetLORRALORInputFile()
		{
			XDlgPdfOpen.Title = CClsCaption.GetCaption("CALLAVIA_LORRALORFileDialogCaption");
			XDlgPdfOpen.Filter = CClsCaption.GetCaption("CALLAVIA_LORRALORFileDialogFilter");
			XDlgPdfOpen.Multiselect = false;
			XDlgPdfOpen.CheckFileExists = true;
			XDlgPdfOpen.DefaultExt = CClsSysInfo.LORRALORFileExt;
			XDlgPdfOpen.InitialDirectory = XClsAppInfo.LORRALORInitialDirectory;
			XDlgPdfOpen.FileName = LORRALORInputFile;
			return XDlgPdfOpen.ShowDialog(this);
		}

		/// <summary>
		/// Sets up the same shared dialog for several DNT files; the caller reads
		/// XDlgPdfOpen.FileNames.
		/// </summary>
		private DialogResult GetDNTInputFiles()
		{
			XDlgPdfOpen.Title = CClsCaption.GetCaption("CALLAVIA_DNTFileDialogCaption");
			XDlgPdfOpen.Filter = CClsCaption.GetCaption("CALLAVIA_DNTFileDialogFilter");
			XDlgPdfOpen.Multiselect = true;
			XDlgPdfOpen.CheckFileExists = true;
			XDlgPdfOpen.DefaultExt = CClsSysInfo.DNTFileExt;
			XDlgPdfOpen.InitialDirectory = XClsAppInfo.DNTInitialDirectory;
			XDlgPdfOpen.FileName = string.Empty;
            return XDlgPdfOpen.ShowDialog(this);
		}

		/// <summary>
		/// Loads the template and DNT files into LORRALORData and DNTPageData, sets each page's
		/// margins, takes the unsaved-change baseline, and opens the image and list windows on page
		/// 1.
		/// </summary>
		private void ShowChildForm()
        {
			this.Cursor = Cursors.WaitCursor;
			XMnuSaveAs.Enabled = false;
			XMnuOpenDNTFile.Enabled = true;

			XPnlMain.Visible = false;

			LORRALORData = new LORRALORData();
			LORRALORData.PageData.Clear();
			CClsLORRALORDataIO.FileToData(LORRALORInputFile, ref LORRALORData);
			foreach (LORRALORPageData AData in LORRALORData.PageData)
			{
				for (int i = 0; i < AData.ItemData.Count; i++)
				{
					AData.ItemData[i].OutputValue = "";
				}
			}
			// OrgLORRALORPageCount is the template's page count, used as the record length for every
			// output row.
			OrgLORRALORPageCount = LORRALORData.PageCount;

			// Sorting fixes the page order. The second template read gives the working copy whose
			// pages receive the DNT files.
			DNTInputFiles.Sort();
			LORRALORData = new LORRALORData();
			CClsLORRALORDataIO.FileToData(LORRALORInputFile, ref LORRALORData);

			DNTPageData.Clear();
			int PageIndex = 0;
			for (int i = 0; i < DNTInputFiles.Count; i++)
			{
				// When a file index runs past the last page, a full copy of the template pages is
				// appended with empty file names. For example, a 2-page template with 5 files gets
				// pages 2-3 at i=2 and pages 4-5 at i=4, leaving page 5 empty.
				if (i > LORRALORData.PageCount - 1)
				{
					for (int k = 0; k < OrgLORRALORPageCount; k++)
					{
						LORRALORData.PageData.Add(new LORRALORPageData(LORRALORData.PageData[k]));
						LORRALORData.PageData[LORRALORData.PageData.Count - 1].DNTFileName = string.Empty;
					}
				}
				LORRALORData.PageData[PageIndex].DNTFileName = DNTInputFiles[i];
				// The app settings are saved and reloaded before CalibrationList is checked for
				// this file.
				XClsAppInfo.PutAppInfo();
				XClsAppInfo.GetAppInfo();
                // A saved calibration for the file takes priority. Otherwise the A4 or A5 default
                // for the header's rotation is used and stored as the file's entry. A missing file
                // keeps the template's margins and gets no entry.
                if (XClsAppInfo.CalibrationList.ContainsKey(DNTInputFiles[i]) == true)
                {
                    SizeF value = XClsAppInfo.CalibrationList[DNTInputFiles[i]];
                    LORRALORData.PageData[PageIndex].MarginX = value.Width;
                    LORRALORData.PageData[PageIndex].MarginY = value.Height;
                }
                else
                {
                    if (File.Exists(LORRALORData.PageData[PageIndex].DNTFileName) == true)
                    {
                        CClsFileParser FileParser = new CClsFileParser();
                        FileParser.SetFileName(LORRALORData.PageData[PageIndex].DNTFileName);
                        if (FileParser.DoParse() == true)
                        {
                            INK_FILE_HEADER InfHeader = FileParser.GetHeaderInfo();
                            // Page width above 16500 selects the A4 defaults and anything else A5.
                            if (InfHeader.lPageW > 16500)
                            {
                                // Rotation 0 or 2 crosses the axes, so MarginY takes the left
                                // default and MarginX the top. Rotation 1 or 3 keeps them
                                // straight.
                                switch(InfHeader.lRotation)
                                {
                                    case 0:
                                    case 2:
                                        LORRALORData.PageData[PageIndex].MarginY = CClsSysInfo.A4MarginLeft;
                                        LORRALORData.PageData[PageIndex].MarginX = CClsSysInfo.A4MarginTop;
                                        break;
                                    case 1:
                                    case 3:
                                        LORRALORData.PageData[PageIndex].MarginY = CClsSysInfo.A4MarginTop;
                                        LORRALORData.PageData[PageIndex].MarginX = CClsSysInfo.A4MarginLeft;
                                        break;
                                }
                            }
                            else
                            {
                                switch (InfHeader.lRotation)
                                {
                                    case 0:
                                    case 2:
                                        LORRALORData.PageData[PageIndex].MarginY = CClsSysInfo.A5MarginLeft;
                                        LORRALORData.PageData[PageIndex].MarginX = CClsSysInfo.A5MarginTop;
                                        break;
                                    case 1:
                                    case 3:
                                            LORRALORData.PageData[PageIndex].MarginY = CClsSysInfo.A5MarginTop;
                                            LORRALORData.PageData[PageIndex].MarginX = CClsSysInfo.A5MarginLeft;
                                        break;
                                }
                            }
                        }
                        SizeF theValue = new SizeF(LORRALORData.PageData[PageIndex].MarginX,
                            LORRALORData.PageData[PageIndex].MarginY);
					    XClsAppInfo.CalibrationList.Add(DNTInputFiles[i], theValue);
                        XClsAppInfo.PutAppInfo();
                    }
                }
                // An entry is added even when the file is missing or fails to parse, so index i
                // stays aligned with page i.
                CClsDNTPageData TheDNTPageData = new CClsDNTPageData();
				string FileName = LORRALORData.PageData[i].DNTFileName;
				if (File.Exists(FileName) == true)
				{
					CClsFileParser FileParser = new CClsFileParser();
					FileParser.SetFileName(FileName);
					if (FileParser.DoParse() == true)
					{
						INK_FILE_HEADER DNTFileHeader = FileParser.GetHeaderInfo();
						TheDNTPageData.DotPerInch = DNTFileHeader.lDotperInch;
						TheDNTPageData.Strokes = FileParser.GetStrokeData();
					}
				}
				DNTPageData.Add(TheDNTPageData);
				PageIndex++;
			}

			// The display menu needs at least one page, and the convert menu needs stroke data.
			XMnuDisplay.Visible = false;
			XMnuConvert.Visible = false;
			XMnuWindow.Visible = false;
			if (LORRALORData.PageCount > 0)
			{
				XMnuDisplay.Visible = true;
				XMnuWindow.Visible = true;
			}
			if (DNTPageData.Count > 0)
			{
				XMnuConvert.Visible = true;
				XMnuCalibration.Enabled = true;
				XMnuConvertAll.Enabled = true;
				XMnuStart.Enabled = true;
				XMnuDividePage.Enabled = true;
				XMnuDisplay.Visible = true;
			}
            // Baseline for the close prompt; freshly loaded data counts as saved.
            if (LORRALORData != null)
			{
				OldLORRALORData = LORRALORData.Clone();
			}

			if (LORRALORData.PageCount >= 1)
			{
				NowPage = 1;
			}

			Application.DoEvents();
			this.Cursor = Cursors.WaitCursor;

			ShowImageForm();
			ShowListForm();

			// Activation errors are ignored so that a failed activation does not stop the load.
			try
			{
				FrmList.Activate();
			}
			catch(Exception)
            {
            }
			this.Cursor = Cursors.Default;
			Application.DoEvents();

			if (LimitOver == true)
			{
				MessageBox.Show(this,
					CClsCaption.GetCaption("CALLAVIA_LimitOver"),
					this.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk,
					MessageBoxDefaultButton.Button1);
			}
		}

		/// <summary>
		/// Persists the settings. When the image, list and summary windows are all closed, it also
		/// discards the loaded data and disables the conversion, display and save menus.
		/// </summary>
		private void ClosedChildForms()
		{
			XClsAppInfo.PutAppInfo();
			if (FrmImage == null && FrmList == null && FrmLORRALORSummary == null)
			{
				LORRALORData = new LORRALORData();
				OldLORRALORData = LORRALORData.Clone();
				DNTInputFiles.Clear();
				XMnuConvert.Visible = false;
				XMnuCalibration.Enabled = false;
				XMnuConvertAll.Enabled = false;
				XMnuStart.Enabled = false;
				XMnuDividePage.Enabled = false;
				XMnuDisplay.Visible = false;
				XMnuWindow.Visible = false;
				XMnuOpenDNTFile.Enabled = false;
				XMnuSaveFile.Enabled = false;
				XMnuAppend.Enabled = false;
				XMnuCreateNewFile.Enabled = false;
			}
		}

		/// <summary>
		/// Places the image window at the top-left of the MDI client area, at full height, and as
		/// wide as the A5 height in dots plus four 3D borders and a scroll bar.
		/// </summary>
		private void XMnuAdjust_Click(object sender, EventArgs e)
		{
			MdiClient ctlMDI = null;
			foreach (Control TheControl in this.Controls)
			{
				if (TheControl is MdiClient)
				{
					ctlMDI = (MdiClient)TheControl;
					break;
				}
			}
			{ 
				Rectangle ClientArea = ctlMDI.ClientRectangle;
				FrmImage.Location = new Point(0, 0);
				FrmImage.Height = ClientArea.Height;
            	FrmImage.Width = (int)CClsSystem.Milli2Dot(CClsSysInfo.A5Height)
					+ (SystemInformation.Border3DSize.Width * 4)
					+ SystemInformation.VerticalScrollBarWidth;
			}
		}

		/// <summary>
		/// Replaces any open summary window. m_bAppClosing is held true while the old one closes so
		/// that its Closed handler does not reset the data. The new window shares LORRALORData and
		/// the status bar.
		/// </summary>
		private void ShowLORRALORSummaryForm()
        {
			m_bAppClosing = true;
			if (FrmLORRALORSummary != null)
			{
				FrmLORRALORSummary.Close();
				FrmLORRALORSummary.Dispose();
				FrmLORRALORSummary = null;

				GC.Collect();
			}
			m_bAppClosing = false;
			
			FrmLORRALORSummary = new XFrmLORRALORSummary();
			FrmLORRALORSummary.MdiParent = this;
			FrmLORRALORSummary.XStaStatus = XStaStatus;
			FrmLORRALORSummary.ReadOnly = true;
			FrmLORRALORSummary.LORRALORData = LORRALORData;
			FrmLORRALORSummary.FormClosing += new System.Windows.Forms.FormClosingEventHandler(FrmLORRALORSummary_FormClosing);
			FrmLORRALORSummary.FormClosed += new System.Windows.Forms.FormClosedEventHandler(FrmLORRALORSummary_FormClosed);
			FrmLORRALORSummary.Show();
		}

		/// <summary>
		/// Only the last open child window runs the unsaved-change prompt. Closing it resets the
		/// data through ClosedChildForms unless the user cancels.
		/// </summary>
		private void FrmLORRALORSummary_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (FrmImage == null && FrmList == null)
			{
				XFrmMain_FormClosing(sender, e);
				if (e.Cancel == false)
				{
					ClosedChildForms();
				}
			}
		}

		/// <summary>
		/// Saves the window's geometry with the same int.MinValue convention as the main form, then
		/// disposes it. The data is reset only when the close did not come from this form replacing
		/// the window.
		/// </summary>
		private void FrmLORRALORSummary_FormClosed(System.Object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
            if (XClsAppInfo.SaveWindowPos == true)
            {
                if (FrmLORRALORSummary.WindowState == FormWindowState.Normal)
                {
                    XClsAppInfo.LORRALORSummaryFormSize = FrmLORRALORSummary.Size;
                    XClsAppInfo.LORRALORSummaryFormLocation = FrmLORRALORSummary.Location;
                }
            }
            else
            {
                XClsAppInfo.LORRALORSummaryFormSize = new Size(int.MinValue, int.MinValue);
                XClsAppInfo.LORRALORSummaryFormLocation = new Point(int.MinValue, int.MinValue);
            }
            XClsAppInfo.LORRALORSummaryFormState = FrmLORRALORSummary.WindowState;
			FrmLORRALORSummary.Dispose();
			FrmLORRALORSummary = null;
			GC.Collect();

			if (m_bAppClosing == false)
			{
				ClosedChildForms();
			}
		}

		/// <summary>
		/// Replaces any open image window, keeping m_bAppClosing true during the close. The new
		/// window opens read-only at NowPage with the saved scale, size, location and state. Its
		/// page, selection and calibration events are sent back to this form.
		/// </summary>
		private void ShowImageForm()
        {
			m_bAppClosing = true;
			if (FrmImage != null)
			{
				try
				{
					FrmImage.Close();
					FrmImage.Dispose();
				}
				catch (Exception)
				{
				}
				FrmImage = null;
				GC.Collect();
			}
			m_bAppClosing = false;
			
			FrmImage = new XFrmImage();
            FrmImage.MdiParent = this;
			FrmImage.MinimizeBox = false;
			FrmImage.XStaStatus = XStaStatus;
			FrmImage.ViewScale = XClsAppInfo.ImageFormScale;
			FrmImage.ReadOnly = true;
			FrmImage.ShowDntData = true;
			FrmImage.DivideMode = false;
			FrmImage.LORRALORData = LORRALORData;
			FrmImage.NowPage = NowPage;
            FrmImage.EnableCalibration = true;
            FrmImage.FormClosing += new FormClosingEventHandler(FrmImage_FormClosing);
			FrmImage.FormClosed += new FormClosedEventHandler(FrmImage_FormClosed);
			FrmImage.NowPageChanged += new XFrmImage.NowPageChangedEventHandler(FrmImage_NowPageChanged);
			FrmImage.SelectedIndexChanged += new XFrmImage.SelectedIndexChangedEventHandler(FrmImage_SelectedIndexChanged);
            FrmImage.Calibrated += new XFrmImage.CalibrationEventHandler(FrmImage_Calibrated);

            if (XClsAppInfo.ImageFormSize.Height != int.MinValue &&
                XClsAppInfo.ImageFormSize.Width != int.MinValue)
            {
                this.FrmImage.Size = XClsAppInfo.ImageFormSize;
            }
            if (XClsAppInfo.ImageFormLocation.X != int.MinValue &&
                    XClsAppInfo.ImageFormLocation.Y != int.MinValue)
            {
                this.FrmImage.Location = XClsAppInfo.ImageFormLocation;
            }
            this.FrmImage.WindowState = XClsAppInfo.ImageFormState;
            FrmImage.Show();
        }

		/// <summary>
		/// Unlike the calibration dialog, the image window reports a change, which is added to the
		/// current margins. For example, 1.5 plus 0.5 gives 2.0. The resulting margin is stored for
		/// the page's DNT file and persisted.
		/// </summary>
		private void FrmImage_Calibrated(object sender, XFrmImage.CalibrationEventArgs e)
		{
			this.Cursor = Cursors.WaitCursor;

			int PageIndex = NowPage - 1;
			LORRALORData.PageData[PageIndex].MarginX += e.Horizontal;
            LORRALORData.PageData[PageIndex].MarginY += e.Vertical;
            // As with the dialog, calibration alone does not count as an unsaved change.
            OldLORRALORData.PageData[PageIndex].MarginX = LORRALORData.PageData[PageIndex].MarginX;
            OldLORRALORData.PageData[PageIndex].MarginY = LORRALORData.PageData[PageIndex].MarginY;
            string FileName = LORRALORData.PageData[PageIndex].DNTFileName;
			SizeF theValue = new SizeF(LORRALORData.PageData[PageIndex].MarginX,
				LORRALORData.PageData[PageIndex].MarginY);
			if (XClsAppInfo.CalibrationList.ContainsKey(FileName) == true)
			{
				XClsAppInfo.CalibrationList[FileName] = theValue;
			}
			else
			{
				XClsAppInfo.CalibrationList.Add(FileName, theValue);
			}

			XClsAppInfo.PutAppInfo();
			if (FrmImage != null)
			{
				FrmImage.Refresh();
			}
			this.Cursor = Cursors.Default;
		}

		/// <summary>
		/// Same last-window rule as the summary window's closing handler.
		/// </summary>
		private void FrmImage_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (FrmList == null && FrmLORRALORSummary == null)
			{
				XFrmMain_FormClosing(sender, e);
				if (e.Cancel == false)
				{
					ClosedChildForms();
				}
			}
		}

		/// <summary>
		/// Also saves the view scale, or resets it to 100 when window positions are not saved.
		/// </summary>
		private void FrmImage_FormClosed(System.Object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
            if (XClsAppInfo.SaveWindowPos == true)
            {
                if (FrmImage.WindowState == FormWindowState.Normal)
				{
					XClsAppInfo.ImageFormSize = FrmImage.Size;
					XClsAppInfo.ImageFormLocation = FrmImage.Location;
					XClsAppInfo.ImageFormScale = FrmImage.ViewScale;
				}
			}
			else
			{
				XClsAppInfo.ImageFormSize = new Size(int.MinValue, int.MinValue);
				XClsAppInfo.ImageFormLocation = new Point(int.MinValue, int.MinValue);
				XClsAppInfo.ImageFormScale = 100;
			}
			XClsAppInfo.ImageFormState = FrmImage.WindowState;
            FrmImage.Dispose();
			FrmImage = null;
			GC.Collect();

			if (m_bAppClosing == false)
			{
				ClosedChildForms();
			}
		}

		/// <summary>
		/// Stores the new page and pushes it to both windows, including the one that raised the
		/// event.
		/// </summary>
		private void FrmImage_NowPageChanged(object sender, NowPageChangeEventArgs e)
		{
			NowPage = e.NowPage;
			if (FrmImage != null)
			{
				FrmImage.NowPage = e.NowPage;
			}
			if (FrmList != null)
			{
				FrmList.NowPage = e.NowPage;
			}
		}

		/// <summary>
		/// Mirrors the selection into the list. The image window is focused last, so it keeps the
		/// focus.
		/// </summary>
		private void FrmImage_SelectedIndexChanged(object sender, SelectedIndexChangeEventArgs e)
		{
			if (FrmList != null)
			{
				FrmList.SetSelectedIndex(e.SelectedIndex, e.MultiSelectedIndex);
				FrmList.Focus();
				FrmImage.Focus();
			}
		}

		/// <summary>
		/// Replaces any open list window and opens the new one read-only with output values shown,
		/// at NowPage and with the saved geometry. Errors while setting it up are ignored.
		/// </summary>
		private void ShowListForm()
        {
			if (FrmList != null)
			{
				try
				{
					FrmList.Close();
					FrmList.Dispose();
				}
				catch (Exception)
				{
				}
				FrmList = null;
				GC.Collect();
			}
			m_bAppClosing = false;

			FrmList = new XFrmList();

			try
            {
				FrmList.MdiParent = this;
				FrmList.XStaStatus = XStaStatus;
				FrmList.ReadOnly = true;
				FrmList.ShowOutputValue = true;
				FrmList.LORRALORData = LORRALORData;
				FrmList.NowPage = NowPage;
				FrmList.FormClosing += new System.Windows.Forms.FormClosingEventHandler(FrmList_FormClosing);
				FrmList.FormClosed += new System.Windows.Forms.FormClosedEventHandler(FrmList_FormClosed);
				FrmList.NowPageChanged += new XFrmList.NowPageChangedEventHandler(FrmList_NowPageChanged);
				FrmList.SelectedIndexChanged += new XFrmList.SelectedIndexChangedEventHandler(FrmList_SelectedIndexChanged);
				if (XClsAppInfo.AttributeFormSize.Height != int.MinValue &&
						XClsAppInfo.AttributeFormSize.Width != int.MinValue)
				{
					FrmList.Size = XClsAppInfo.AttributeFormSize;
				}
				if (XClsAppInfo.AttributeFormLocation.X != int.MinValue &&
						XClsAppInfo.AttributeFormLocation.Y != int.MinValue)
				{
					FrmList.Location = XClsAppInfo.AttributeFormLocation;
				}
				FrmList.WindowState = XClsAppInfo.AttributeFormState;
				FrmList.Show();
			}
			catch (Exception)
            {
			}
		}

		/// <summary>
		/// Same last-window rule as the other child windows.
		/// </summary>
		private void FrmList_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (FrmImage == null && FrmLORRALORSummary == null)
			{
				XFrmMain_FormClosing(sender, e);
				if (e.Cancel == false)
				{
					ClosedChildForms();
				}
			}
		}

		/// <summary>
		/// Hides the Edit menu that the list window brought in, then saves its geometry and
		/// disposes it.
		/// </summary>
		private void FrmList_FormClosed(System.Object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
			XMnuEdit.Visible = false;
			if (XClsAppInfo.SaveWindowPos == true)
			{
				if (FrmList.WindowState == FormWindowState.Normal)
				{
					XClsAppInfo.AttributeFormSize = FrmList.Size;
					XClsAppInfo.AttributeFormLocation = FrmList.Location;
				}
			}
			else
			{
				XClsAppInfo.AttributeFormSize = new Size(int.MinValue, int.MinValue);
				XClsAppInfo.AttributeFormLocation = new Point(int.MinValue, int.MinValue);
			}
			XClsAppInfo.AttributeFormState = FrmList.WindowState;
            FrmList.Dispose();
			FrmList = null;
			GC.Collect();

			if (m_bAppClosing == false)
			{
				ClosedChildForms();
			}
		}

		/// <summary>
		/// Same synchronisation as FrmImage_NowPageChanged.
		/// </summary>
		private void FrmList_NowPageChanged(object sender, NowPageChangeEventArgs e)
		{
			NowPage = e.NowPage;
			if (FrmImage != null)
			{
				FrmImage.NowPage = e.NowPage;
			}
			if (FrmList != null)
			{
				FrmList.NowPage = e.NowPage;
			}
		}

		/// <summary>
		/// Mirrors the list selection into the image window, then gives the focus back to the list.
		/// </summary>
		private void FrmList_SelectedIndexChanged(object sender, SelectedIndexChangeEventArgs e)
		{
			if (FrmImage != null)
			{
				FrmImage.SetSelectedIndex(e.SelectedIndex, e.MultiSelectedIndex);
				FrmList.Focus();
			}
		}

		/// <summary>
		/// Converts one page. The page's margins shift every stroke point. Each item's output is
		/// then cleared and refilled by the converter for its type, with a failed conversion
		/// leaving it empty. The three converter objects are reused across all items of the page.
		/// </summary>
		private void DoConvert(LORRALORPageData PageData, CClsDNTPageData DNTData)
		{
			CClsMultiRecogItem MultiItem = new CClsMultiRecogItem();
			CClsSelectionItem SelectItem = new CClsSelectionItem();
			CClsFreeHandItem FreeHandItem = new CClsFreeHandItem();

			FreeHandItem.MarginX = PageData.MarginX;
			FreeHandItem.MarginY = PageData.MarginY;
            FreeHandItem.ImageFolder = Path.GetDirectoryName(LORRALORInputFile);
            FreeHandItem.ImageFolder = m_IMGSavedFolder;

			// Margins are converted from millimetres to inches and then to dots at the file's
			// resolution. For example, at 600 DPI a margin that Milli2Inch turns into 0.5 inch
			// shifts every point by 300 dots.
			float MarginX = LORRALOR.COMMON.CClsSystem.Milli2Inch(PageData.MarginX)
				* (float)DNTData.DotPerInch;
			float MarginY = LORRALOR.COMMON.CClsSystem.Milli2Inch(PageData.MarginY)
				* (float)DNTData.DotPerInch;
			CClsDNTPageData DNTPageData = new CClsDNTPageData(DNTData.DotPerInch, DNTData.Strokes);
			for(int i = 0; i < DNTPageData.StrokeCount; i++)
			{
				for(int k = 0; k <  DNTPageData.Strokes[i].PointPos.Length; k++)
				{
					ushort CurrentPosX = DNTPageData.Strokes[i].PointPos[k].x;
					ushort CurrentPosY = DNTPageData.Strokes[i].PointPos[k].y;
					// The offset is cast to ushort and added in ushort arithmetic, so a sum above
					// 65535 wraps in the default unchecked context.
					CurrentPosX += (ushort)MarginX;
					CurrentPosY += (ushort)MarginY;
					DNTPageData.Strokes[i].PointPos[k].x = CurrentPosX;
					DNTPageData.Strokes[i].PointPos[k].y = CurrentPosY;
				}
				// Each stroke's range is recalculated after its points have moved.
				DNTPageData.Strokes[i].ReCalcRange();
			}
			MultiItem.DNTPageData = new CClsDNTPageData(DNTPageData.DotPerInch, DNTPageData.Strokes);
			SelectItem.DNTPageData = new CClsDNTPageData(DNTPageData.DotPerInch, DNTPageData.Strokes);
			FreeHandItem.DNTPageData = new CClsDNTPageData(DNTPageData.DotPerInch, DNTPageData.Strokes);

			for (int i = 0; i < PageData.ItemCount; i++)
			{
				PageData.ItemData[i].OutputValue = string.Empty;
				switch (PageData.ItemData[i].ItemType)
				{
					case CEnmItemType.MultiRecogItem:
						MultiItem.ItemData = PageData.ItemData[i];
						MultiItem.FromString(PageData.ItemData[i].ItemOption);
						if (MultiItem.Convert() == true)
						{
							PageData.ItemData[i].OutputValue = MultiItem.OutputValue;
						}
						break;
					case CEnmItemType.SelectionItem:
						SelectItem.ItemData = PageData.ItemData[i];
						SelectItem.FromString(PageData.ItemData[i].ItemOption);
						if (SelectItem.Convert() == true)
						{
							PageData.ItemData[i].OutputValue = SelectItem.OutputValue;
						}
						break;
					case CEnmItemType.FreeHandItem:
						FreeHandItem.OutputValue = PageData.ItemData[i].OutputValue;
						FreeHandItem.ItemData = PageData.ItemData[i];
						FreeHandItem.FromString(PageData.ItemData[i].ItemOption);
						// A background image needs an image window to render the PDF region. If
						// none is open, a temporary one is created for this item and disposed
						// afterwards.
						if (FreeHandItem.ImageType.WithBackground == true)
						{
							bool IsPrepared = true;
							if (FrmImage == null)
							{
								FrmImage = new XFrmImage();
								IsPrepared = false;
							}
							Graphics g = FrmImage.PDFControl.CreateGraphics();
							float Dpi = g.DpiX;
							g.Dispose();

							// The item rectangle is converted from millimetres to pixels at the
							// screen DPI. For example, a width that Milli2Inch turns into 2 inches
							// at 96 DPI becomes 192 pixels.
							float nNewTop = CClsSystem.Milli2Inch(FreeHandItem.ItemData.Top) * Dpi;
							float nNewLeft = CClsSystem.Milli2Inch(FreeHandItem.ItemData.Left) * Dpi;
							float nNewWidth = CClsSystem.Milli2Inch(FreeHandItem.ItemData.Width) * Dpi;
							float nNewHeight = CClsSystem.Milli2Inch(FreeHandItem.ItemData.Height) * Dpi;
							Rectangle SourceRect = new Rectangle((int)nNewLeft, (int)nNewTop, (int)nNewWidth, (int)nNewHeight);
							FreeHandItem.BackgroundImage = new Bitmap(
								(int)nNewWidth, (int)nNewHeight,
								PixelFormat.Format24bppRgb);
							// The bitmap is cleared to white before the PDF region is drawn onto
							// it.
							Graphics.FromImage(FreeHandItem.BackgroundImage).Clear(Color.White);
							FrmImage.DrawPdfToBitmap(PageData.PDFFileName, FreeHandItem.BackgroundImage,
								SourceRect);
							if (IsPrepared == false)
							{
								FrmImage.Dispose();
								FrmImage = null;
							}
						}
						if (FreeHandItem.Convert() == true)
						{
							PageData.ItemData[i].OutputValue = FreeHandItem.OutputValue;
						}
						if (FreeHandItem.BackgroundImage != null)
                        {
							FreeHandItem.BackgroundImage.Dispose();
                        }
						break;
				}
				// If advancing the bar throws, for example because the bar is already at its
				// maximum, the loop stops and the remaining items of this page keep empty outputs.
				try
                {
					XStaProgressBar.Value++;
					Application.DoEvents();
				}
				catch (Exception)
                {
					break;
                }
			}
			DNTPageData = null;
			MultiItem.Dispose();
			SelectItem.Dispose();
			FreeHandItem.Dispose();
			GC.Collect();

			// A finished conversion enables the save menus.
			XMnuSaveFile.Enabled = true;
			XMnuAppend.Enabled = true;
			XMnuCreateNewFile.Enabled = true;
		}

		/// <summary>
		/// Opens a new template. The list and image windows are closed, the DNT list is cleared,
		/// and ShowChildForm then loads the template alone, so the convert menu stays hidden until
		/// DNT files are opened.
		/// </summary>
		private void XMnuOpenLORRALORFile_Click(object sender, EventArgs e)
		{
			DialogResult Result = GetLORRALORInputFile();
			if (Result != DialogResult.OK)
			{
				return;
			}
			this.Cursor = Cursors.WaitCursor;

			m_bAppClosing = true;
			if (FrmList != null)
			{
				try
				{
					FrmList.Close();
					FrmList.Dispose();
				}
				catch (Exception)
				{
				}
				FrmList = null;
				GC.Collect();
			}
			if (FrmImage != null)
			{
				try
				{
					FrmImage.Close();
					FrmImage.Dispose();
				}
				catch (Exception)
				{
				}
				FrmImage = null;
				GC.Collect();
			}
			m_bAppClosing = false;

			ClosedChildForms();

			LORRALORData = new LORRALORData();
			LORRALORData.PageData.Clear();
			DNTInputFiles.Clear();
			// Calibration entries are reloaded only when the template comes from a different
			// folder from the previous one.
			if (XClsAppInfo.LORRALORInitialDirectory != Path.GetDirectoryName(XDlgPdfOpen.FileName))
			{
				XClsAppInfo.LORRALORInitialDirectory = Path.GetDirectoryName(XDlgPdfOpen.FileName);
				CClsSystem.RootPath = XClsAppInfo.LORRALORInitialDirectory;
				XClsAppInfo.CalibrationList.Clear();
                XClsAppInfo.GetCaribrationList();
			}
			LORRALORInputFile = XDlgPdfOpen.FileName;
			XMnuOpenDNTFile.Enabled = true;

			XStaStatus.Text = CClsCaption.GetCaption("CALLAVIA_LORRALORFileOpening");
			Application.DoEvents();

			this.Cursor = Cursors.WaitCursor;

			LORRALORData = new LORRALORData();
			ShowChildForm();
		}

		/// <summary>
		/// Replaces the DNT list with the chosen files up to the cap, prepares the output folders,
		/// and reloads if a template is known.
		/// </summary>
		private void XMnuOpenDNTFile_Click(object sender, EventArgs e)
		{
			DialogResult Result = GetDNTInputFiles();
			if (Result != DialogResult.OK)
			{
				return;
			}
			XClsAppInfo.DNTInitialDirectory = Path.GetDirectoryName(XDlgPdfOpen.FileName);

			DNTInputFiles.Clear();
			for (int i = 0; i < XDlgPdfOpen.FileNames.Length; i++)
			{
				if (DNTInputFiles.Count < CClsSysInfo.DNTFileMaxCount)
				{
					DNTInputFiles.Add(XDlgPdfOpen.FileNames[i]);
				}
				else
				{
					LimitOver = true;
				}
			}
			CreateFolder();

			if (string.IsNullOrEmpty(LORRALORInputFile) == false &&
					DNTInputFiles.Count > 0)
			{
				XStaStatus.Text = CClsCaption.GetCaption("CALLAVIA_DNTFileOpening");
				Application.DoEvents();

				this.Cursor = Cursors.WaitCursor;

				LORRALORData = new LORRALORData();
				ShowChildForm();
			}
		}

		private void XMnuAppend_Click(object sender, EventArgs e)
		{
			SaveFile(true);
		}

		private void XMnuExit_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// Builds the output tree. A folder named after the template sits next to it, with the DNT
		/// and result subfolders inside it, and the CSV and image folders inside the result folder.
		/// For example, dir/form.ext gives dir/form/&lt;DNTSavedFolderName&gt;. Returns false if
		/// any step throws, leaving the later folders at their earlier values.
		/// </summary>
		private bool CreateFolder()
		{
			bool RetValue = false;
            m_SaveDataFolder = Environment.CurrentDirectory;
			m_DNTSavedFolder = Environment.CurrentDirectory;
			m_ResultSavedFolder = Environment.CurrentDirectory;

			try
            {
				m_SaveDataFolder = Path.Combine(
					Path.GetDirectoryName(LORRALORInputFile),
					Path.GetFileNameWithoutExtension(LORRALORInputFile));
				if (Directory.Exists(m_SaveDataFolder) == false)
				{
					Directory.CreateDirectory(m_SaveDataFolder);
				}
				m_DNTSavedFolder = Path.Combine(
					m_SaveDataFolder,
					CClsSysInfo.DNTSavedFolderName);
				if (Directory.Exists(m_DNTSavedFolder) == false)
				{
					Directory.CreateDirectory(m_DNTSavedFolder);
				}

				m_ResultSavedFolder = Path.Combine(
					m_SaveDataFolder,
					CClsSysInfo.ResultSavedFolderName);
				if (Directory.Exists(m_ResultSavedFolder) == false)
				{
					Directory.CreateDirectory(m_ResultSavedFolder);
				}
				// The CSV dialog's start folder ends at the CSV folder, and CClsPath.DataPath ends
				// at the image folder.
				XClsAppInfo.CSVInitialDirectory = m_ResultSavedFolder;
				CClsPath.DataPath = m_ResultSavedFolder;

				m_CSVSavedFolder = Path.Combine(
					m_ResultSavedFolder,
					CClsSysInfo.CSVSavedFolderName);
				if (Directory.Exists(m_CSVSavedFolder) == false)
				{
					Directory.CreateDirectory(m_CSVSavedFolder);
				}
				XClsAppInfo.CSVInitialDirectory = m_CSVSavedFolder;

				m_IMGSavedFolder = Path.Combine(
					m_ResultSavedFolder,
					CClsSysInfo.ImageSavedFolderName);
				if (Directory.Exists(m_IMGSavedFolder) == false)
				{
					Directory.CreateDirectory(m_IMGSavedFolder);
				}
				CClsPath.DataPath = m_IMGSavedFolder;

				RetValue = true;
            }
			catch(Exception)
            {
				RetValue = false;
            }

			return RetValue;
        }

		/// <summary>
		/// Copies the DNT file at the given index, or every file when the index is -1, into the DNT
		/// saved folder, overwriting any existing copy. The copy is named
		/// template_yyyyMMdd_HHmm_source plus the source extension, with the date and time parts
		/// only when enabled. File i repoints page i to the copy, and a calibration saved under the
		/// source path is carried to the copy's path. A failure skips only that file.
		/// </summary>
		private bool RenameCopy(int index)
		{
			bool RetValue = false;

			for (int i = 0; i < DNTInputFiles.Count; i++)
			{
				if (index == -1 || index == i)
				{
					string Source = DNTInputFiles[i];
					string Destination = Source;
					try
					{
						string CopyFileName = Path.GetFileNameWithoutExtension(LORRALORInputFile);
						if (XClsAppInfo.DNTFileAddDate == true)
						{
							CopyFileName += ("_" + DateTime.Now.ToString("yyyyMMdd"));
						}
						if (XClsAppInfo.DNTFileAddTime == true)
						{
							CopyFileName += ("_" + DateTime.Now.ToString("HHmm"));
						}
						CopyFileName += ("_" + Path.GetFileNameWithoutExtension(Source));
						CopyFileName += Path.GetExtension(Source);
						Destination = Path.Combine(m_DNTSavedFolder, CopyFileName);
						File.Copy(Source, Destination, true);
						LORRALORData.PageData[i].DNTFileName = Destination;

						if (XClsAppInfo.CalibrationList.ContainsKey(Destination) == false &&
								XClsAppInfo.CalibrationList.ContainsKey(Source) == true)
                        {
							SizeF Val = XClsAppInfo.CalibrationList[Source];
							XClsAppInfo.CalibrationList.Add(Destination, Val);
						}
					}
					catch (Exception)
					{
						RetValue = false;
					}
				}
			}
            return RetValue;
		}

		/// <summary>
		/// Command-line conversion. It loads the template and the listed DNT files using the
		/// offsets from Arguments as margins, converts every page, and writes the requested CSV and
		/// XML files. Load failures return a specific code at once.
		/// </summary>
		public ExitCodes SilentConvert()
		{
			ExitCodes RetValue = ExitCodes.CONVERT_SUCCESS;

			LORRALORData = new LORRALORData();
			LORRALORData.PageData.Clear();
			LORRALORInputFile = Arguments.LORRALORFilePath;
			CClsLORRALORDataIO.FileToData(LORRALORInputFile, ref LORRALORData);
			// A template that loads with no name is treated as invalid.
			if(string.IsNullOrEmpty(LORRALORData.LORRALORName))
            {
				return ExitCodes.INVALID_HCCFILE;
			}

			foreach (LORRALORPageData AData in LORRALORData.PageData)
			{
				for (int i = 0; i < AData.ItemData.Count; i++)
				{
					AData.ItemData[i].OutputValue = "";
				}
			}
			OrgLORRALORPageCount = LORRALORData.PageCount;

			DNTPageData.Clear();
			// Unlike ShowChildForm, the files are not sorted, so the page order follows the
			// argument order.
			DNTInputFiles.AddRange(Arguments.DNTFilePaths);
			int PageIndex = 0;
			for (int i = 0; i < DNTInputFiles.Count; i++)
			{
				if (i > LORRALORData.PageCount - 1)
				{
					for (int k = 0; k < OrgLORRALORPageCount; k++)
					{
						LORRALORData.PageData.Add(new LORRALORPageData(LORRALORData.PageData[k]));
						LORRALORData.PageData[LORRALORData.PageData.Count - 1].DNTFileName = string.Empty;
					}
				}
				LORRALORData.PageData[PageIndex].DNTFileName = DNTInputFiles[i];
				LORRALORData.PageData[PageIndex].MarginX = Arguments.OffsetX;
				LORRALORData.PageData[PageIndex].MarginY = Arguments.OffsetY;
				CClsDNTPageData TheDNTPageData = new CClsDNTPageData();
				string FileName = LORRALORData.PageData[i].DNTFileName;
				if (File.Exists(FileName) == true)
				{
					CClsFileParser FileParser = new CClsFileParser();
					FileParser.SetFileName(FileName);
					if (FileParser.DoParse() == true)
					{
						INK_FILE_HEADER DNTFileHeader = FileParser.GetHeaderInfo();
						TheDNTPageData.DotPerInch = DNTFileHeader.lDotperInch;
						TheDNTPageData.Strokes = FileParser.GetStrokeData();
						DNTPageData.Add(TheDNTPageData);
						PageIndex++;
					}
					else
					{
						return ExitCodes.INVALID_DNTFILE;
					}
				}
				else
				{
					return ExitCodes.INVALID_DNTFILEPATH;
				}
			}

			m_ConvertDateTime = DateTime.Now;

			XStaProgressBar.Minimum = 0;
			XStaProgressBar.Maximum = 0;
			for (int i = 0; i < LORRALORData.PageCount; i++)
			{
				XStaProgressBar.Maximum += LORRALORData.PageData[i].ItemCount;
			}

			for (int i = 0; i < LORRALORData.PageCount; i++)
			{
				// A page that throws, such as a padding page with no stroke entry, is skipped
				// without changing the result code.
				try
                {
					DoConvert(LORRALORData.PageData[i], DNTPageData[i]);
				}
				catch(Exception)
                {
                }


			}

			if (string.IsNullOrEmpty(Arguments.CSVFilePath) == false)
			{
				RetValue = CreateCsvFile();
			}
			// When both outputs are requested, the XML result decides the return value.
			if (string.IsNullOrEmpty(Arguments.XMLFilePath) == false)
			{
				RetValue = CreateXmlFile();
			}

			return RetValue;
		}

		/// <summary>
		/// Silent-mode CSV writer. It uses the same row layout as SaveFile, but always replaces the
		/// file, always writes the header, keeps full item names, and does not touch the progress
		/// bar.
		/// </summary>
		private ExitCodes CreateCsvFile()
        {
			ExitCodes RetValue = ExitCodes.CONVERT_SUCCESS;
			string csvCaption = "";

			//csv 見出し行作成
			for (int i = 0; i < OrgLORRALORPageCount; i++)
			{
				if (i == 0 && LORRALORData.PutTimestampToCSV) //変換日時を出力するかどうか
				{
					if (csvCaption != "")
					{
						csvCaption += ",";
					}
					csvCaption += ParseCsvFormat(LORRALORData.TimestampCaption);
				}
				if (i == 0 && LORRALORData.PutFilenameToCSV) //帳票ファイル名を出力するかどうか
				{
					if (csvCaption != "")
					{
						csvCaption += ",";
					}
					csvCaption += ParseCsvFormat(LORRALORData.DNTFileCaption);
				}

				for (int k = 0; k < LORRALORData.PageData[i].ItemCount; k++)
				{
					if (csvCaption != "")
					{
						csvCaption += ",";
					}
					string ItemName = LORRALORData.PageData[i].ItemData[k].ItemName;
					csvCaption += ParseCsvFormat(ItemName);
				}
			}

			//csv データ行作成
			List<string> CSVLines = new List<string>();
			string CSVLine = "";
			for (int i = 0; i < LORRALORData.PageCount; i++)
			{
				if (i % OrgLORRALORPageCount == 0 && LORRALORData.PutTimestampToCSV) //変換日時を出力するかどうか
				{
					if (CSVLine != "")
					{
						CSVLine += ",";
					}
					string DateTimeStr = m_ConvertDateTime.ToString("yyyy/MM/dd HH:mm:ss");
					CSVLine += ParseCsvFormat(DateTimeStr);
				}
				if (i % OrgLORRALORPageCount == 0 && LORRALORData.PutFilenameToCSV) //帳票ファイル名を出力するかどうか
				{
					if (CSVLine != "")
					{
						CSVLine += ",";
					}
					string DNTPageFilename = LORRALORData.PageData[i].DNTFileName;
					CSVLine += ParseCsvFormat(DNTPageFilename);
				}

				if (CSVLine != "")
				{
					CSVLine += ",";
				}
				for (int k = 0; k < LORRALORData.PageData[i].ItemCount; k++)
				{
					if (k > 0)
					{
						CSVLine += ",";
					}
					string Value = LORRALORData.PageData[i].ItemData[k].OutputValue;
					CSVLine += ParseCsvFormat(Value);
				}
				if ((i + 1) % OrgLORRALORPageCount == 0)
				{
					CSVLines.Add(CSVLine);
					CSVLine = "";
				}
			}
			if (CSVLine != "")
			{
				CSVLines.Add(CSVLine);
			}

			try
			{
				CSVOutputFile = Arguments.CSVFilePath;
				Encoding enc = Encoding.GetEncoding("shift-jis");
				using (StreamWriter sw = new StreamWriter(CSVOutputFile, false, enc))
				{
					if (csvCaption != "")
					{
						sw.WriteLine(csvCaption);
					}
					foreach (string TheCSVLine in CSVLines)
					{
						sw.WriteLine(TheCSVLine);
					}
				}
			}
			catch (Exception)
			{
				return ExitCodes.CSVFILE_ERROR;
			}
			return RetValue;
		}

		/// <summary>
		/// Silent-mode XML writer. Every OrgLORRALORPageCount pages form one record, a list of
		/// Item. Unlike the CSV rows, the timestamp and file-name pairs are added for every page,
		/// not only the first of a set.
		/// </summary>
		private ExitCodes CreateXmlFile()
		{
			ExitCodes RetValue = ExitCodes.CONVERT_SUCCESS;
			List<List<Item>> XmlData = new List<List<Item>>(); 

			List<Item> DataRecord = new List<Item>();
			for(int i = 0; i < LORRALORData.PageCount; i++)
            {
				if (LORRALORData.PutTimestampToCSV)
                {
					DataRecord.Add(new Item(LORRALORData.TimestampCaption, m_ConvertDateTime.ToString("yyyy/MM/dd HH:mm:ss")));
				}
				if (LORRALORData.PutFilenameToCSV)
                {
					DataRecord.Add(new Item(LORRALORData.DNTFileCaption, LORRALORData.PageData[i].DNTFileName));
				}

				for (int k = 0; k < LORRALORData.PageData[i].ItemCount; k++)
				{
					DataRecord.Add(new Item(LORRALORData.PageData[i].ItemData[k].ItemName, LORRALORData.PageData[i].ItemData[k].OutputValue));
				}
				if ((i + 1) % OrgLORRALORPageCount == 0)
				{
					// The record is copied before Clear because the same list is reused for the
					// next record.
					XmlData.Add(new List<Item>(DataRecord.ToArray()));
					DataRecord.Clear();
				}
			}
			if (DataRecord.Count > 0)
            {
				XmlData.Add(DataRecord);
			}

			// The output is Shift-JIS with tab indentation and CRLF line endings; any failure
			// returns XMLFILE_ERROR.
			var serializer = new XmlSerializer(typeof(List<List<Item>>));
			try
			{
				//Shift_JIS、インデントの設定
				XmlWriterSettings settings = new XmlWriterSettings();
				settings.Encoding = Encoding.GetEncoding("shift-jis");
				settings.Indent = true;
				settings.IndentChars = "\t";
				settings.NewLineChars = "\r\n";

				using (var outputstream = XmlWriter.Create(Arguments.XMLFilePath, settings))
				{
					serializer.Serialize(outputstream, XmlData);
				}
			}
			catch (Exception)
			{
				RetValue = ExitCodes.XMLFILE_ERROR;
			}

			return RetValue;
		}
	}
}
