/*
 * Small dialog for editing a prefix string. Setting Prefix fills the text box and records that
 * text as the applied value. The Apply button raises the Apply event with the current text and is
 * enabled only while the text differs from the applied value. OK and Cancel close the dialog with
 * their DialogResult, and dragging the form's own surface with the left button moves the window.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
  public class XDlgPrefix : Form
  {
    private Container components = null;

    private Label XLblPrefix;
    private TextBox XTxtPrefix;

    #region Windows フォーム デザイナで生成されたコード
    private ToolTip XTipPrefix;
    private Button XBtnCancel;
    private Button XBtnOk;
    private Button XBtnApply;

    /// <summary>
    /// m_MousePos is the grab point in client coordinates, and is Point.Empty while no drag is
    /// active; m_OrgPrefix is the value most recently set or applied.
    /// </summary>
    private Point m_MousePos;
    private string m_OrgPrefix;

    protected override void Dispose(bool disposing)
    {
      if (disposing)
      {
        if (components != null)
        {
          components.Dispose();
        }
      }
      base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();
      this.XBtnCancel = new System.Windows.Forms.Button();
      this.XBtnOk = new System.Windows.Forms.Button();
      this.XLblPrefix = new System.Windows.Forms.Label();
      this.XTxtPrefix = new System.Windows.Forms.TextBox();
      this.XTipPrefix = new System.Windows.Forms.ToolTip(this.components);
      this.XBtnApply = new System.Windows.Forms.Button();
      this.SuspendLayout();
      // 
      // XBtnCancel
      // 
      this.XBtnCancel.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
      this.XBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      this.XBtnCancel.Location = new System.Drawing.Point(124, 49);
      this.XBtnCancel.Name = "XBtnCancel";
      this.XBtnCancel.Size = new System.Drawing.Size(75, 23);
      this.XBtnCancel.TabIndex = 3;
      this.XBtnCancel.Tag = "PrefixDialogCancelButtonCaption";
      this.XBtnCancel.UseVisualStyleBackColor = true;
      // 
      // XBtnOk
      // 
      this.XBtnOk.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
      this.XBtnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
      this.XBtnOk.Location = new System.Drawing.Point(43, 49);
      this.XBtnOk.Name = "XBtnOk";
      this.XBtnOk.Size = new System.Drawing.Size(75, 23);
      this.XBtnOk.TabIndex = 2;
      this.XBtnOk.Tag = "PrefixDialogOkButtonCaption";
      this.XBtnOk.UseVisualStyleBackColor = true;
      // 
      // XLblPrefix
      // 
      this.XLblPrefix.AutoSize = true;
      this.XLblPrefix.Location = new System.Drawing.Point(12, 9);
      this.XLblPrefix.Name = "XLblPrefix";
      this.XLblPrefix.Size = new System.Drawing.Size(97, 12);
      this.XLblPrefix.TabIndex = 0;
      this.XLblPrefix.Tag = "PrefixDialogPrefix";
      this.XLblPrefix.Text = "PrefixDialogPrefix";
      // 
      // XTxtPrefix
      // 
      this.XTxtPrefix.Location = new System.Drawing.Point(12, 24);
      this.XTxtPrefix.Name = "XTxtPrefix";
      this.XTxtPrefix.Size = new System.Drawing.Size(268, 19);
      this.XTxtPrefix.TabIndex = 1;
      this.XTxtPrefix.Tag = "PrefixDialogPrefix";
      this.XTxtPrefix.Leave += new System.EventHandler(this.XTxtPrefix_TextChanged);
      this.XTxtPrefix.TextChanged += new System.EventHandler(this.XTxtPrefix_TextChanged);
      // 
      // XBtnApply
      // 
      this.XBtnApply.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
      this.XBtnApply.Enabled = false;
      this.XBtnApply.Location = new System.Drawing.Point(205, 49);
      this.XBtnApply.Name = "XBtnApply";
      this.XBtnApply.Size = new System.Drawing.Size(75, 23);
      this.XBtnApply.TabIndex = 4;
      this.XBtnApply.Tag = "PrefixDialogApplyButtonCaption";
      this.XBtnApply.UseVisualStyleBackColor = true;
      this.XBtnApply.Click += new System.EventHandler(this.XBtnApply_Click);
      // 
      // XDlgPrefix
      // 
      this.AcceptButton = this.XBtnOk;
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.CancelButton = this.XBtnCancel;
      this.ClientSize = new System.Drawing.Size(292, 84);
      this.ControlBox = false;
      this.Controls.Add(this.XBtnApply);
      this.Controls.Add(this.XTxtPrefix);
      this.Controls.Add(this.XLblPrefix);
      this.Controls.Add(this.XBtnCancel);
      this.Controls.Add(this.XBtnOk);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "XDlgPrefix";
      this.ShowIcon = false;
      this.ShowInTaskbar = false;
      this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
      this.Tag = "";
      this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.XDlgPrefix_MouseUp);
      this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.XDlgPrefix_MouseMove);
      this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.XDlgPrefix_MouseDown);
      this.ResumeLayout(false);
      this.PerformLayout();

    }
    #endregion

    #region イベント定義

    public delegate void ApplyEventHandler(object sender, ApplyEventArgs e);
    public class ApplyEventArgs : EventArgs
    {
      public string Prefix;
    }

    public event ApplyEventHandler Apply;
    protected virtual void OnApply(ApplyEventArgs e)
    {
      if (Apply != null)
      {
        Apply(this, e);
      }
    }

    #endregion

    #region プロパティ

    public string Prefix
    {
      get { return this.XTxtPrefix.Text; }
      set { this.XTxtPrefix.Text = value; this.m_OrgPrefix = value; }
    }

    #endregion

    #region コンストラクタ

    public XDlgPrefix()
    {
      //
      // Windows フォーム デザイナ サポートに必要です。
      //
      InitializeComponent();
      this.Font = SystemFonts.DefaultFont;

      foreach (Control c in this.Controls)
      {
        CClsSystem.SetCaption(c, this.XTipPrefix);
      }

      this.m_MousePos = Point.Empty;
    }

    #endregion

    #region イベント制御メソッド

    private void XBtnApply_Click(object sender, System.EventArgs e)
    {
      ApplyEventArgs ea = new ApplyEventArgs();
      ea.Prefix = this.Prefix;
      OnApply(ea);
      // After Apply is raised, the current text becomes the applied value, which disables the
      // button until the text changes again.
      this.m_OrgPrefix = this.Prefix;
      this.XBtnApply.Enabled = this.m_OrgPrefix != this.Prefix;
    }

    /// <summary>
    /// Leave is wired to this handler as well as TextChanged, so the Apply state is also recomputed
    /// when focus leaves the box.
    /// </summary>
    private void XTxtPrefix_TextChanged(object sender, System.EventArgs e)
    {
      this.XBtnApply.Enabled = this.m_OrgPrefix != this.Prefix;
    }

    private void XDlgPrefix_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
    {
      if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
      {
        this.m_MousePos = new Point(e.X, e.Y);
      }
    }

    /// <summary>
    /// The window moves with the cursor, so the grab point stays under it and the offset from that
    /// point is the distance the mouse moved. A press exactly at client (0,0) leaves Point.Empty
    /// and so does not start a drag.
    /// </summary>
    private void XDlgPrefix_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
    {
      if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
      {
        if (this.m_MousePos != Point.Empty)
        {
          this.Left += e.X - this.m_MousePos.X;
          this.Top += e.Y - this.m_MousePos.Y;
        }
      }
    }

    private void XDlgPrefix_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
    {
      this.m_MousePos = Point.Empty;
    }

    #endregion
  }
}
