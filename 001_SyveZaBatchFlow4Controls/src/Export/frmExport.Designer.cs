namespace SyveZa.BatchFlow4.Controls.Export;

partial class frmExport
{
  /// <summary>
  /// Required designer variable.
  /// </summary>
  private System.ComponentModel.IContainer components = null;

  /// <summary>
  /// Clean up any resources being used.
  /// </summary>
  /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
  protected override void Dispose(bool disposing)
  {
    if (disposing && components != null)
    {
      components.Dispose();
    }
    base.Dispose(disposing);
  }

  #region Windows Form Designer generated code

  /// <summary>
  /// Required method for Designer support - do not modify
  /// the contents of this method with the code editor.
  /// </summary>
  private void InitializeComponent()
  {
    TableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
    Label = new System.Windows.Forms.Label();
    TableLayoutPanel_Options = new System.Windows.Forms.TableLayoutPanel();
    GroupBox_Format = new System.Windows.Forms.GroupBox();
    TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
    RadioButton_mergedPDF = new System.Windows.Forms.RadioButton();
    Radiobutton_Zipped = new System.Windows.Forms.RadioButton();
    GroupBox_Include = new System.Windows.Forms.GroupBox();
    TableLayoutPanel_Include = new System.Windows.Forms.TableLayoutPanel();
    CheckBox_Fields = new System.Windows.Forms.CheckBox();
    CheckBox_Accounting = new System.Windows.Forms.CheckBox();
    CheckBox_Notes = new System.Windows.Forms.CheckBox();
    CheckBox_History = new System.Windows.Forms.CheckBox();
    CheckBox_Attachments = new System.Windows.Forms.CheckBox();
    GroupBox_Orientation = new System.Windows.Forms.GroupBox();
    TableLayoutPanel_Orientation = new System.Windows.Forms.TableLayoutPanel();
    RadioButton_Portrait = new System.Windows.Forms.RadioButton();
    RadioButton_Landscape = new System.Windows.Forms.RadioButton();
    PictureBox = new System.Windows.Forms.PictureBox();
    Button_Cancel = new System.Windows.Forms.Button();
    ProgressBar = new System.Windows.Forms.ProgressBar();
    Button_OK = new System.Windows.Forms.Button();
    TableLayoutPanel.SuspendLayout();
    TableLayoutPanel_Options.SuspendLayout();
    GroupBox_Format.SuspendLayout();
    TableLayoutPanel1.SuspendLayout();
    GroupBox_Include.SuspendLayout();
    TableLayoutPanel_Include.SuspendLayout();
    GroupBox_Orientation.SuspendLayout();
    TableLayoutPanel_Orientation.SuspendLayout();
    ((System.ComponentModel.ISupportInitialize)PictureBox).BeginInit();
    SuspendLayout();
    // 
    // TableLayoutPanel
    // 
    TableLayoutPanel.AutoSize = true;
    TableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    TableLayoutPanel.ColumnCount = 4;
    TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
    TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
    TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
    TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
    TableLayoutPanel.Controls.Add(Label, 1, 0);
    TableLayoutPanel.Controls.Add(TableLayoutPanel_Options, 1, 1);
    TableLayoutPanel.Controls.Add(PictureBox, 0, 0);
    TableLayoutPanel.Controls.Add(Button_Cancel, 3, 3);
    TableLayoutPanel.Controls.Add(ProgressBar, 1, 2);
    TableLayoutPanel.Controls.Add(Button_OK, 2, 3);
    TableLayoutPanel.Location = new System.Drawing.Point(3, 2);
    TableLayoutPanel.MinimumSize = new System.Drawing.Size(300, 100);
    TableLayoutPanel.Name = "TableLayoutPanel";
    TableLayoutPanel.Padding = new System.Windows.Forms.Padding(3);
    TableLayoutPanel.RowCount = 4;
    TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
    TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel.Size = new System.Drawing.Size(300, 283);
    TableLayoutPanel.TabIndex = 1;
    // 
    // Label
    // 
    Label.AutoSize = true;
    TableLayoutPanel.SetColumnSpan(Label, 3);
    Label.Location = new System.Drawing.Point(56, 12);
    Label.Margin = new System.Windows.Forms.Padding(3, 9, 9, 9);
    Label.Name = "Label";
    Label.Size = new System.Drawing.Size(50, 13);
    Label.TabIndex = 0;
    Label.Text = "Message";
    // 
    // TableLayoutPanel_Options
    // 
    TableLayoutPanel_Options.AutoSize = true;
    TableLayoutPanel_Options.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    TableLayoutPanel_Options.ColumnCount = 2;
    TableLayoutPanel.SetColumnSpan(TableLayoutPanel_Options, 3);
    TableLayoutPanel_Options.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
    TableLayoutPanel_Options.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
    TableLayoutPanel_Options.Controls.Add(GroupBox_Format, 1, 1);
    TableLayoutPanel_Options.Controls.Add(GroupBox_Include, 0, 0);
    TableLayoutPanel_Options.Controls.Add(GroupBox_Orientation, 1, 0);
    TableLayoutPanel_Options.Dock = System.Windows.Forms.DockStyle.Fill;
    TableLayoutPanel_Options.Location = new System.Drawing.Point(53, 34);
    TableLayoutPanel_Options.Margin = new System.Windows.Forms.Padding(0);
    TableLayoutPanel_Options.Name = "TableLayoutPanel_Options";
    TableLayoutPanel_Options.RowCount = 2;
    TableLayoutPanel_Options.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Options.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100F));
    TableLayoutPanel_Options.Size = new System.Drawing.Size(244, 183);
    TableLayoutPanel_Options.TabIndex = 1;
    // 
    // GroupBox_Format
    // 
    GroupBox_Format.AutoSize = true;
    GroupBox_Format.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    GroupBox_Format.Controls.Add(TableLayoutPanel1);
    GroupBox_Format.Dock = System.Windows.Forms.DockStyle.Fill;
    GroupBox_Format.Location = new System.Drawing.Point(125, 92);
    GroupBox_Format.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
    GroupBox_Format.Name = "GroupBox_Format";
    GroupBox_Format.Size = new System.Drawing.Size(116, 82);
    GroupBox_Format.TabIndex = 2;
    GroupBox_Format.TabStop = false;
    GroupBox_Format.Text = "Format";
    // 
    // TableLayoutPanel1
    // 
    TableLayoutPanel1.AutoSize = true;
    TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    TableLayoutPanel1.ColumnCount = 1;
    TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
    TableLayoutPanel1.Controls.Add(RadioButton_mergedPDF, 0, 0);
    TableLayoutPanel1.Controls.Add(Radiobutton_Zipped, 0, 1);
    TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
    TableLayoutPanel1.Location = new System.Drawing.Point(3, 16);
    TableLayoutPanel1.Name = "TableLayoutPanel1";
    TableLayoutPanel1.RowCount = 2;
    TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel1.Size = new System.Drawing.Size(110, 63);
    TableLayoutPanel1.TabIndex = 0;
    // 
    // RadioButton_mergedPDF
    // 
    RadioButton_mergedPDF.AutoSize = true;
    RadioButton_mergedPDF.Location = new System.Drawing.Point(3, 3);
    RadioButton_mergedPDF.Name = "RadioButton_mergedPDF";
    RadioButton_mergedPDF.Size = new System.Drawing.Size(78, 17);
    RadioButton_mergedPDF.TabIndex = 0;
    RadioButton_mergedPDF.TabStop = true;
    RadioButton_mergedPDF.Text = "All together";
    RadioButton_mergedPDF.UseVisualStyleBackColor = true;
    // 
    // Radiobutton_Zipped
    // 
    Radiobutton_Zipped.AutoSize = true;
    Radiobutton_Zipped.Location = new System.Drawing.Point(3, 26);
    Radiobutton_Zipped.Name = "Radiobutton_Zipped";
    Radiobutton_Zipped.Size = new System.Drawing.Size(75, 17);
    Radiobutton_Zipped.TabIndex = 1;
    Radiobutton_Zipped.TabStop = true;
    Radiobutton_Zipped.Text = "Separately";
    Radiobutton_Zipped.UseVisualStyleBackColor = true;
    // 
    // GroupBox_Include
    // 
    // Not AutoSize (nor the orientation group): Mono grows an AutoSize group box around its docked table on every layout pass.
    GroupBox_Include.AutoSize = false;
    GroupBox_Include.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    GroupBox_Include.Controls.Add(TableLayoutPanel_Include);
    GroupBox_Include.Dock = System.Windows.Forms.DockStyle.Fill;
    GroupBox_Include.Location = new System.Drawing.Point(3, 9);
    GroupBox_Include.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
    GroupBox_Include.Name = "GroupBox_Include";
    TableLayoutPanel_Options.SetRowSpan(GroupBox_Include, 2);
    GroupBox_Include.Size = new System.Drawing.Size(116, 165);
    GroupBox_Include.TabIndex = 0;
    GroupBox_Include.TabStop = false;
    GroupBox_Include.Text = "Include";
    // 
    // TableLayoutPanel_Include
    // 
    TableLayoutPanel_Include.AutoSize = true;
    TableLayoutPanel_Include.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    TableLayoutPanel_Include.ColumnCount = 1;
    TableLayoutPanel_Include.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
    TableLayoutPanel_Include.Controls.Add(CheckBox_Fields, 0, 0);
    TableLayoutPanel_Include.Controls.Add(CheckBox_Accounting, 0, 1);
    TableLayoutPanel_Include.Controls.Add(CheckBox_Notes, 0, 2);
    TableLayoutPanel_Include.Controls.Add(CheckBox_History, 0, 3);
    TableLayoutPanel_Include.Controls.Add(CheckBox_Attachments, 0, 4);
    TableLayoutPanel_Include.Dock = System.Windows.Forms.DockStyle.Fill;
    TableLayoutPanel_Include.Location = new System.Drawing.Point(3, 16);
    TableLayoutPanel_Include.Name = "TableLayoutPanel_Include";
    TableLayoutPanel_Include.RowCount = 5;
    TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Include.Size = new System.Drawing.Size(110, 146);
    TableLayoutPanel_Include.TabIndex = 0;
    // 
    // CheckBox_Fields
    // 
    CheckBox_Fields.AutoSize = true;
    CheckBox_Fields.Location = new System.Drawing.Point(9, 3);
    CheckBox_Fields.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
    CheckBox_Fields.Name = "CheckBox_Fields";
    CheckBox_Fields.Size = new System.Drawing.Size(53, 17);
    CheckBox_Fields.TabIndex = 0;
    CheckBox_Fields.Text = "Fields";
    CheckBox_Fields.UseVisualStyleBackColor = true;
    // 
    // CheckBox_Accounting
    // 
    CheckBox_Accounting.AutoSize = true;
    CheckBox_Accounting.Location = new System.Drawing.Point(9, 26);
    CheckBox_Accounting.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
    CheckBox_Accounting.Name = "CheckBox_Accounting";
    CheckBox_Accounting.Size = new System.Drawing.Size(80, 17);
    CheckBox_Accounting.TabIndex = 1;
    CheckBox_Accounting.Text = "Accounting";
    CheckBox_Accounting.UseVisualStyleBackColor = true;
    // 
    // CheckBox_Notes
    // 
    CheckBox_Notes.AutoSize = true;
    CheckBox_Notes.Location = new System.Drawing.Point(9, 49);
    CheckBox_Notes.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
    CheckBox_Notes.Name = "CheckBox_Notes";
    CheckBox_Notes.Size = new System.Drawing.Size(54, 17);
    CheckBox_Notes.TabIndex = 2;
    CheckBox_Notes.Text = "Notes";
    CheckBox_Notes.UseVisualStyleBackColor = true;
    // 
    // CheckBox_History
    // 
    CheckBox_History.AutoSize = true;
    CheckBox_History.Location = new System.Drawing.Point(9, 72);
    CheckBox_History.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
    CheckBox_History.Name = "CheckBox_History";
    CheckBox_History.Size = new System.Drawing.Size(58, 17);
    CheckBox_History.TabIndex = 3;
    CheckBox_History.Text = "History";
    CheckBox_History.UseVisualStyleBackColor = true;
    // 
    // CheckBox_Attachments
    // 
    CheckBox_Attachments.AutoSize = true;
    CheckBox_Attachments.Location = new System.Drawing.Point(9, 95);
    CheckBox_Attachments.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
    CheckBox_Attachments.Name = "CheckBox_Attachments";
    CheckBox_Attachments.Size = new System.Drawing.Size(85, 17);
    CheckBox_Attachments.TabIndex = 4;
    CheckBox_Attachments.Text = "Attachments";
    CheckBox_Attachments.UseVisualStyleBackColor = true;
    // 
    // GroupBox_Orientation
    // 
    GroupBox_Orientation.AutoSize = false;
    GroupBox_Orientation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    GroupBox_Orientation.Controls.Add(TableLayoutPanel_Orientation);
    GroupBox_Orientation.Dock = System.Windows.Forms.DockStyle.Fill;
    GroupBox_Orientation.Location = new System.Drawing.Point(125, 9);
    GroupBox_Orientation.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
    GroupBox_Orientation.Name = "GroupBox_Orientation";
    GroupBox_Orientation.Size = new System.Drawing.Size(116, 65);
    GroupBox_Orientation.TabIndex = 1;
    GroupBox_Orientation.TabStop = false;
    GroupBox_Orientation.Text = "Orientation";
    // 
    // TableLayoutPanel_Orientation
    // 
    TableLayoutPanel_Orientation.AutoSize = true;
    TableLayoutPanel_Orientation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    TableLayoutPanel_Orientation.ColumnCount = 1;
    TableLayoutPanel_Orientation.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
    TableLayoutPanel_Orientation.Controls.Add(RadioButton_Portrait, 0, 0);
    TableLayoutPanel_Orientation.Controls.Add(RadioButton_Landscape, 0, 1);
    TableLayoutPanel_Orientation.Dock = System.Windows.Forms.DockStyle.Fill;
    TableLayoutPanel_Orientation.Location = new System.Drawing.Point(3, 16);
    TableLayoutPanel_Orientation.Name = "TableLayoutPanel_Orientation";
    TableLayoutPanel_Orientation.RowCount = 2;
    TableLayoutPanel_Orientation.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Orientation.RowStyles.Add(new System.Windows.Forms.RowStyle());
    TableLayoutPanel_Orientation.Size = new System.Drawing.Size(110, 46);
    TableLayoutPanel_Orientation.TabIndex = 0;
    // 
    // RadioButton_Portrait
    // 
    RadioButton_Portrait.AutoSize = true;
    RadioButton_Portrait.Location = new System.Drawing.Point(3, 3);
    RadioButton_Portrait.Name = "RadioButton_Portrait";
    RadioButton_Portrait.Size = new System.Drawing.Size(58, 17);
    RadioButton_Portrait.TabIndex = 0;
    RadioButton_Portrait.TabStop = true;
    RadioButton_Portrait.Text = "Portrait";
    RadioButton_Portrait.UseVisualStyleBackColor = true;
    // 
    // RadioButton_Landscape
    // 
    RadioButton_Landscape.AutoSize = true;
    RadioButton_Landscape.Location = new System.Drawing.Point(3, 26);
    RadioButton_Landscape.Name = "RadioButton_Landscape";
    RadioButton_Landscape.Size = new System.Drawing.Size(78, 17);
    RadioButton_Landscape.TabIndex = 1;
    RadioButton_Landscape.TabStop = true;
    RadioButton_Landscape.Text = "Landscape";
    RadioButton_Landscape.UseVisualStyleBackColor = true;
    // 
    // PictureBox
    // 
    PictureBox.Location = new System.Drawing.Point(12, 12);
    PictureBox.Margin = new System.Windows.Forms.Padding(9);
    PictureBox.Name = "PictureBox";
    TableLayoutPanel.SetRowSpan(PictureBox, 4);
    PictureBox.Size = new System.Drawing.Size(32, 32);
    PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
    PictureBox.TabIndex = 2;
    PictureBox.TabStop = false;
    // 
    // Button_Cancel
    // 
    Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
    Button_Cancel.Location = new System.Drawing.Point(219, 254);
    Button_Cancel.Margin = new System.Windows.Forms.Padding(3, 9, 3, 3);
    Button_Cancel.Name = "Button_Cancel";
    Button_Cancel.Size = new System.Drawing.Size(75, 23);
    Button_Cancel.TabIndex = 4;
    Button_Cancel.Text = "Cancel";
    Button_Cancel.UseVisualStyleBackColor = true;
    Button_Cancel.Click += Button_Cancel_Click;
    // 
    // ProgressBar
    // 
    TableLayoutPanel.SetColumnSpan(ProgressBar, 3);
    ProgressBar.Dock = System.Windows.Forms.DockStyle.Fill;
    ProgressBar.Location = new System.Drawing.Point(56, 226);
    ProgressBar.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
    ProgressBar.Name = "ProgressBar";
    ProgressBar.Size = new System.Drawing.Size(238, 10);
    ProgressBar.TabIndex = 2;
    ProgressBar.Visible = false;
    // 
    // Button_OK
    // 
    Button_OK.Location = new System.Drawing.Point(138, 254);
    Button_OK.Margin = new System.Windows.Forms.Padding(3, 9, 3, 3);
    Button_OK.Name = "Button_OK";
    Button_OK.Size = new System.Drawing.Size(75, 23);
    Button_OK.TabIndex = 3;
    Button_OK.Text = "OK";
    Button_OK.UseVisualStyleBackColor = true;
    Button_OK.Click += Button_OK_Click;
    // 
    // frmExport
    // 
    AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
    AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
    AutoSize = true;
    AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
    BackColor = System.Drawing.Color.White;
    ClientSize = new System.Drawing.Size(308, 289);
    Controls.Add(TableLayoutPanel);
    MaximizeBox = false;
    MinimizeBox = false;
    Name = "frmExport";
    ShowIcon = false;
    Text = "frmExport";
    TableLayoutPanel.ResumeLayout(false);
    TableLayoutPanel.PerformLayout();
    TableLayoutPanel_Options.ResumeLayout(false);
    TableLayoutPanel_Options.PerformLayout();
    GroupBox_Format.ResumeLayout(false);
    GroupBox_Format.PerformLayout();
    TableLayoutPanel1.ResumeLayout(false);
    TableLayoutPanel1.PerformLayout();
    GroupBox_Include.ResumeLayout(false);
    GroupBox_Include.PerformLayout();
    TableLayoutPanel_Include.ResumeLayout(false);
    TableLayoutPanel_Include.PerformLayout();
    GroupBox_Orientation.ResumeLayout(false);
    GroupBox_Orientation.PerformLayout();
    TableLayoutPanel_Orientation.ResumeLayout(false);
    TableLayoutPanel_Orientation.PerformLayout();
    ((System.ComponentModel.ISupportInitialize)PictureBox).EndInit();
    ResumeLayout(false);
    PerformLayout();
  }
  private System.Windows.Forms.TableLayoutPanel TableLayoutPanel;
  private System.Windows.Forms.Label Label;
  private System.Windows.Forms.PictureBox PictureBox;
  private System.Windows.Forms.Button Button_Cancel;
  private System.Windows.Forms.ProgressBar ProgressBar;
  private System.Windows.Forms.Button Button_OK;
  #endregion
}
