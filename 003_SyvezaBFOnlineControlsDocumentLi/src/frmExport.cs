/*
 * Builds a dialog with a message label, an Include group of five checkboxes, a Portrait/Landscape
 * choice, a hidden progress bar and OK/Cancel buttons beside a picture box spanning all four rows.
 * The three-argument constructor checks its inputs before calling InitializeComponent. Nested
 * auto-sizing table layouts let the dialog grow or shrink to fit. Cancel closes the dialog with
 * DialogResult.Cancel and answers Escape, while OK answers Enter.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;

namespace Syveza.BFOnline.Controls.DocumentList
{
    public class frmExport : System.Windows.Forms.Form, IDisposable
    {
        readonly private bool _abort = false;

        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel;
        private System.Windows.Forms.Label Label;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel_Options;
        private System.Windows.Forms.GroupBox GroupBox_Include;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel_Include;
        private System.Windows.Forms.CheckBox CheckBox_Fields;
        private System.Windows.Forms.CheckBox CheckBox_Accounting;
        private System.Windows.Forms.CheckBox CheckBox_Notes;
        private System.Windows.Forms.CheckBox CheckBox_History;
        private System.Windows.Forms.CheckBox CheckBox_Attachments;
        private System.Windows.Forms.GroupBox GroupBox_Orientation;
        private System.Windows.Forms.TableLayoutPanel TableLayoutPanel_Orientation;
        private System.Windows.Forms.RadioButton RadioButton_Portrait;
        private System.Windows.Forms.RadioButton RadioButton_Landscape;
        private System.Windows.Forms.PictureBox PictureBox;
        private System.Windows.Forms.Button Button_Cancel;
        private System.Windows.Forms.ProgressBar ProgressBar;
        private System.Windows.Forms.Button Button_OK;

        /// <summary>
        /// The thread is created along with the form but runs Worker only once Start is called on
        /// it.
        /// </summary>
        readonly private Thread background = new Thread(Worker);

        readonly private System.ComponentModel.IContainer components = null;

        public frmExport()
        {
            InitializeComponent();
        }

        public frmExport(string message, string button, ICollection<UltraGridRow> items)
        {
            // Only an exactly empty string fails these checks; because they run before
            // InitializeComponent, a rejected call creates no controls.
            if (message == "") throw new System.ArgumentNullException("Message", "68CDA1D201CEF2479F46F4603E819E55");
            if (button == "") throw new System.ArgumentNullException("button", "ACBBE08398CEC64DB96B56C0CE447DFE");
            if (items == null) throw new System.ArgumentNullException("Items", "EF871A539FEF1944890BDFD1A1A4659D");

            InitializeComponent();
        }

        /// <summary>
        /// Releases the resources used by the form.
        /// </summary>
        /// <param name="disposing">true to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
        protected override void Dispose(bool disposing)
        {
            // free the resources when the form is closed
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // Base disposal also disposes the child controls in the form's Controls collection.
            base.Dispose(disposing);
        }

        static void Worker() { }

        /// <summary>
        /// Every container suspends layout before its properties are set and resumes afterwards, so
        /// the nested auto-sizing tables lay out once. In the outer 4-by-4 table, column 1 and row
        /// 1 take the spare space.
        /// </summary>
        private void InitializeComponent()
        {
            this.TableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.Label = new System.Windows.Forms.Label();
            this.TableLayoutPanel_Options = new System.Windows.Forms.TableLayoutPanel();
            this.GroupBox_Include = new System.Windows.Forms.GroupBox();
            this.TableLayoutPanel_Include = new System.Windows.Forms.TableLayoutPanel();
            this.CheckBox_Fields = new System.Windows.Forms.CheckBox();
            this.CheckBox_Accounting = new System.Windows.Forms.CheckBox();
            this.CheckBox_Notes = new System.Windows.Forms.CheckBox();
            this.CheckBox_History = new System.Windows.Forms.CheckBox();
            this.CheckBox_Attachments = new System.Windows.Forms.CheckBox();
            this.GroupBox_Orientation = new System.Windows.Forms.GroupBox();
            this.TableLayoutPanel_Orientation = new System.Windows.Forms.TableLayoutPanel();
            this.RadioButton_Portrait = new System.Windows.Forms.RadioButton();
            this.RadioButton_Landscape = new System.Windows.Forms.RadioButton();
            this.PictureBox = new System.Windows.Forms.PictureBox();
            this.Button_Cancel = new System.Windows.Forms.Button();
            this.ProgressBar = new System.Windows.Forms.ProgressBar();
            this.Button_OK = new System.Windows.Forms.Button();
            this.TableLayoutPanel.SuspendLayout();
            this.TableLayoutPanel_Options.SuspendLayout();
            this.GroupBox_Include.SuspendLayout();
            this.TableLayoutPanel_Include.SuspendLayout();
            this.GroupBox_Orientation.SuspendLayout();
            this.TableLayoutPanel_Orientation.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox)).BeginInit();
            this.SuspendLayout();
            // 
            // TableLayoutPanel
            // 
            this.TableLayoutPanel.AutoSize = true;
            this.TableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.TableLayoutPanel.ColumnCount = 4;
            this.TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel.Controls.Add(this.Label, 1, 0);
            this.TableLayoutPanel.Controls.Add(this.TableLayoutPanel_Options, 1, 1);
            this.TableLayoutPanel.Controls.Add(this.PictureBox, 0, 0);
            this.TableLayoutPanel.Controls.Add(this.Button_Cancel, 3, 3);
            this.TableLayoutPanel.Controls.Add(this.ProgressBar, 1, 2);
            this.TableLayoutPanel.Controls.Add(this.Button_OK, 2, 3);
            this.TableLayoutPanel.Location = new System.Drawing.Point(2, 2);
            this.TableLayoutPanel.MinimumSize = new System.Drawing.Size(300, 100);
            this.TableLayoutPanel.Name = "TableLayoutPanel";
            this.TableLayoutPanel.Padding = new System.Windows.Forms.Padding(3);
            this.TableLayoutPanel.RowCount = 4;
            this.TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel.Size = new System.Drawing.Size(300, 252);
            this.TableLayoutPanel.TabIndex = 1;
            // 
            // Label
            // 
            this.Label.AutoSize = true;
            this.TableLayoutPanel.SetColumnSpan(this.Label, 3);
            this.Label.Location = new System.Drawing.Point(56, 12);
            this.Label.Margin = new System.Windows.Forms.Padding(3, 9, 9, 9);
            this.Label.Name = "Label";
            this.Label.Size = new System.Drawing.Size(50, 13);
            this.Label.TabIndex = 0;
            this.Label.Text = "Message";
            // 
            // TableLayoutPanel_Options
            // 
            this.TableLayoutPanel_Options.AutoSize = true;
            this.TableLayoutPanel_Options.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.TableLayoutPanel_Options.ColumnCount = 2;
            this.TableLayoutPanel.SetColumnSpan(this.TableLayoutPanel_Options, 3);
            this.TableLayoutPanel_Options.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.TableLayoutPanel_Options.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.TableLayoutPanel_Options.Controls.Add(this.GroupBox_Include, 0, 0);
            this.TableLayoutPanel_Options.Controls.Add(this.GroupBox_Orientation, 1, 0);
            this.TableLayoutPanel_Options.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel_Options.Location = new System.Drawing.Point(53, 34);
            this.TableLayoutPanel_Options.Margin = new System.Windows.Forms.Padding(0);
            this.TableLayoutPanel_Options.Name = "TableLayoutPanel_Options";
            this.TableLayoutPanel_Options.RowCount = 1;
            this.TableLayoutPanel_Options.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Options.Size = new System.Drawing.Size(244, 152);
            this.TableLayoutPanel_Options.TabIndex = 1;
            // 
            // GroupBox_Include
            // 
            this.GroupBox_Include.AutoSize = true;
            this.GroupBox_Include.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.GroupBox_Include.Controls.Add(this.TableLayoutPanel_Include);
            this.GroupBox_Include.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GroupBox_Include.Location = new System.Drawing.Point(3, 9);
            this.GroupBox_Include.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
            this.GroupBox_Include.Name = "GroupBox_Include";
            this.GroupBox_Include.Size = new System.Drawing.Size(116, 134);
            this.GroupBox_Include.TabIndex = 0;
            this.GroupBox_Include.TabStop = false;
            this.GroupBox_Include.Text = "Include";
            // 
            // TableLayoutPanel_Include
            // 
            this.TableLayoutPanel_Include.AutoSize = true;
            this.TableLayoutPanel_Include.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.TableLayoutPanel_Include.ColumnCount = 1;
            this.TableLayoutPanel_Include.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel_Include.Controls.Add(this.CheckBox_Fields, 0, 0);
            this.TableLayoutPanel_Include.Controls.Add(this.CheckBox_Accounting, 0, 1);
            this.TableLayoutPanel_Include.Controls.Add(this.CheckBox_Notes, 0, 2);
            this.TableLayoutPanel_Include.Controls.Add(this.CheckBox_History, 0, 3);
            this.TableLayoutPanel_Include.Controls.Add(this.CheckBox_Attachments, 0, 4);
            this.TableLayoutPanel_Include.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel_Include.Location = new System.Drawing.Point(3, 16);
            this.TableLayoutPanel_Include.Name = "TableLayoutPanel_Include";
            this.TableLayoutPanel_Include.RowCount = 5;
            this.TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Include.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Include.Size = new System.Drawing.Size(110, 115);
            this.TableLayoutPanel_Include.TabIndex = 0;
            // 
            // CheckBox_Fields
            // 
            this.CheckBox_Fields.AutoSize = true;
            this.CheckBox_Fields.Location = new System.Drawing.Point(9, 3);
            this.CheckBox_Fields.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
            this.CheckBox_Fields.Name = "CheckBox_Fields";
            this.CheckBox_Fields.Size = new System.Drawing.Size(53, 17);
            this.CheckBox_Fields.TabIndex = 0;
            this.CheckBox_Fields.Text = "Fields";
            this.CheckBox_Fields.UseVisualStyleBackColor = true;
            // 
            // CheckBox_Accounting
            // 
            this.CheckBox_Accounting.AutoSize = true;
            this.CheckBox_Accounting.Location = new System.Drawing.Point(9, 26);
            this.CheckBox_Accounting.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
            this.CheckBox_Accounting.Name = "CheckBox_Accounting";
            this.CheckBox_Accounting.Size = new System.Drawing.Size(80, 17);
            this.CheckBox_Accounting.TabIndex = 1;
            this.CheckBox_Accounting.Text = "Accounting";
            this.CheckBox_Accounting.UseVisualStyleBackColor = true;
            // 
            // CheckBox_Notes
            // 
            this.CheckBox_Notes.AutoSize = true;
            this.CheckBox_Notes.Location = new System.Drawing.Point(9, 49);
            this.CheckBox_Notes.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
            this.CheckBox_Notes.Name = "CheckBox_Notes";
            this.CheckBox_Notes.Size = new System.Drawing.Size(54, 17);
            this.CheckBox_Notes.TabIndex = 2;
            this.CheckBox_Notes.Text = "Notes";
            this.CheckBox_Notes.UseVisualStyleBackColor = true;
            // 
            // CheckBox_History
            // 
            this.CheckBox_History.AutoSize = true;
            this.CheckBox_History.Location = new System.Drawing.Point(9, 72);
            this.CheckBox_History.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
            this.CheckBox_History.Name = "CheckBox_History";
            this.CheckBox_History.Size = new System.Drawing.Size(58, 17);
            this.CheckBox_History.TabIndex = 3;
            this.CheckBox_History.Text = "History";
            this.CheckBox_History.UseVisualStyleBackColor = true;
            // 
            // CheckBox_Attachments
            // 
            this.CheckBox_Attachments.AutoSize = true;
            this.CheckBox_Attachments.Location = new System.Drawing.Point(9, 95);
            this.CheckBox_Attachments.Margin = new System.Windows.Forms.Padding(9, 3, 3, 3);
            this.CheckBox_Attachments.Name = "CheckBox_Attachments";
            this.CheckBox_Attachments.Size = new System.Drawing.Size(85, 17);
            this.CheckBox_Attachments.TabIndex = 4;
            this.CheckBox_Attachments.Text = "Attachments";
            this.CheckBox_Attachments.UseVisualStyleBackColor = true;
            // 
            // GroupBox_Orientation
            // 
            this.GroupBox_Orientation.AutoSize = true;
            this.GroupBox_Orientation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.GroupBox_Orientation.Controls.Add(this.TableLayoutPanel_Orientation);
            this.GroupBox_Orientation.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GroupBox_Orientation.Location = new System.Drawing.Point(125, 9);
            this.GroupBox_Orientation.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
            this.GroupBox_Orientation.Name = "GroupBox_Orientation";
            this.GroupBox_Orientation.Size = new System.Drawing.Size(116, 134);
            this.GroupBox_Orientation.TabIndex = 1;
            this.GroupBox_Orientation.TabStop = false;
            this.GroupBox_Orientation.Text = "Orientation";
            // 
            // TableLayoutPanel_Orientation
            // 
            this.TableLayoutPanel_Orientation.AutoSize = true;
            this.TableLayoutPanel_Orientation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.TableLayoutPanel_Orientation.ColumnCount = 1;
            this.TableLayoutPanel_Orientation.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel_Orientation.Controls.Add(this.RadioButton_Portrait, 0, 0);
            this.TableLayoutPanel_Orientation.Controls.Add(this.RadioButton_Landscape, 0, 1);
            this.TableLayoutPanel_Orientation.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel_Orientation.Location = new System.Drawing.Point(3, 16);
            this.TableLayoutPanel_Orientation.Name = "TableLayoutPanel_Orientation";
            this.TableLayoutPanel_Orientation.RowCount = 2;
            this.TableLayoutPanel_Orientation.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Orientation.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel_Orientation.Size = new System.Drawing.Size(110, 115);
            this.TableLayoutPanel_Orientation.TabIndex = 0;
            // 
            // RadioButton_Portrait
            // 
            this.RadioButton_Portrait.AutoSize = true;
            this.RadioButton_Portrait.Location = new System.Drawing.Point(3, 3);
            this.RadioButton_Portrait.Name = "RadioButton_Portrait";
            this.RadioButton_Portrait.Size = new System.Drawing.Size(58, 17);
            this.RadioButton_Portrait.TabIndex = 0;
            this.RadioButton_Portrait.TabStop = true;
            this.RadioButton_Portrait.Text = "Portrait";
            this.RadioButton_Portrait.UseVisualStyleBackColor = true;
            // 
            // RadioButton_Landscape
            // 
            this.RadioButton_Landscape.AutoSize = true;
            this.RadioButton_Landscape.Location = new System.Drawing.Point(3, 26);
            this.RadioButton_Landscape.Name = "RadioButton_Landscape";
            this.RadioButton_Landscape.Size = new System.Drawing.Size(78, 17);
            this.RadioButton_Landscape.TabIndex = 1;
            this.RadioButton_Landscape.TabStop = true;
            this.RadioButton_Landscape.Text = "Landscape";
            this.RadioButton_Landscape.UseVisualStyleBackColor = true;
            // 
            // PictureBox
            // 
            this.PictureBox.Location = new System.Drawing.Point(12, 12);
            this.PictureBox.Margin = new System.Windows.Forms.Padding(9);
            this.PictureBox.Name = "PictureBox";
            this.TableLayoutPanel.SetRowSpan(this.PictureBox, 4);
            this.PictureBox.Size = new System.Drawing.Size(32, 32);
            this.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.PictureBox.TabIndex = 2;
            this.PictureBox.TabStop = false;
            // 
            // Button_Cancel
            // 
            this.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Button_Cancel.Location = new System.Drawing.Point(219, 223);
            this.Button_Cancel.Margin = new System.Windows.Forms.Padding(3, 9, 3, 3);
            this.Button_Cancel.Name = "Button_Cancel";
            this.Button_Cancel.Size = new System.Drawing.Size(75, 23);
            this.Button_Cancel.TabIndex = 4;
            this.Button_Cancel.Text = "Cancel";
            this.Button_Cancel.UseVisualStyleBackColor = true;
            // 
            // ProgressBar
            // 
            this.TableLayoutPanel.SetColumnSpan(this.ProgressBar, 3);
            this.ProgressBar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ProgressBar.Location = new System.Drawing.Point(56, 195);
            this.ProgressBar.Margin = new System.Windows.Forms.Padding(3, 9, 3, 9);
            this.ProgressBar.Name = "ProgressBar";
            this.ProgressBar.Size = new System.Drawing.Size(238, 10);
            this.ProgressBar.TabIndex = 2;
            this.ProgressBar.Visible = false;
            // 
            // Button_OK
            // 
            this.Button_OK.Location = new System.Drawing.Point(138, 223);
            this.Button_OK.Margin = new System.Windows.Forms.Padding(3, 9, 3, 3);
            this.Button_OK.Name = "Button_OK";
            this.Button_OK.Size = new System.Drawing.Size(75, 23);
            this.Button_OK.TabIndex = 3;
            this.Button_OK.Text = "OK";
            this.Button_OK.UseVisualStyleBackColor = true;
            // 
            // frmExport
            // 
            this.AcceptButton = this.Button_OK;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.BackColor = System.Drawing.Color.White;
            this.CancelButton = this.Button_Cancel;
            this.ClientSize = new System.Drawing.Size(484, 377);
            this.Controls.Add(this.TableLayoutPanel);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmExport";
            this.ShowIcon = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "frmExport";
            this.TableLayoutPanel.ResumeLayout(false);
            this.TableLayoutPanel.PerformLayout();
            this.TableLayoutPanel_Options.ResumeLayout(false);
            this.TableLayoutPanel_Options.PerformLayout();
            this.GroupBox_Include.ResumeLayout(false);
            this.GroupBox_Include.PerformLayout();
            this.TableLayoutPanel_Include.ResumeLayout(false);
            this.TableLayoutPanel_Include.PerformLayout();
            this.GroupBox_Orientation.ResumeLayout(false);
            this.GroupBox_Orientation.PerformLayout();
            this.TableLayoutPanel_Orientation.ResumeLayout(false);
            this.TableLayoutPanel_Orientation.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
