using System;
using System.Windows.Forms;

namespace BFOnline.Creditor
{
    partial class AddSplitRelationCreditorForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Button CancelBtn;
        public Button AddBtn;
        public TextBox SplitTextBox;
        private Label SplitText;
        public ComboBox FlowCombo;
        private Label FlowText;
        public ComboBox UserCombo;
        public Label UserText;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.CancelBtn = new System.Windows.Forms.Button();
            this.AddBtn = new System.Windows.Forms.Button();
            this.SplitTextBox = new System.Windows.Forms.TextBox();
            this.SplitText = new System.Windows.Forms.Label();
            this.FlowCombo = new System.Windows.Forms.ComboBox();
            this.FlowText = new System.Windows.Forms.Label();
            this.UserCombo = new System.Windows.Forms.ComboBox();
            this.UserText = new System.Windows.Forms.Label();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.TableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // CancelBtn
            // 
            this.CancelBtn.Location = new System.Drawing.Point(285, 83);
            this.CancelBtn.Name = "CancelBtn";
            this.CancelBtn.Size = new System.Drawing.Size(75, 23);
            this.CancelBtn.TabIndex = 15;
            this.CancelBtn.Text = "_CANCEL";
            this.CancelBtn.UseVisualStyleBackColor = true;
            this.CancelBtn.Click += new System.EventHandler(this.CancelBtn_Click_1);
            // 
            // AddBtn
            // 
            this.AddBtn.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.AddBtn.Location = new System.Drawing.Point(204, 83);
            this.AddBtn.Name = "AddBtn";
            this.AddBtn.Size = new System.Drawing.Size(75, 23);
            this.AddBtn.TabIndex = 14;
            this.AddBtn.Text = "_ADD";
            this.AddBtn.UseVisualStyleBackColor = true;
            this.AddBtn.Click += new System.EventHandler(this.AddBtn_Click);
            // 
            // SplitTextBox
            // 
            this.TableLayoutPanel1.SetColumnSpan(this.SplitTextBox, 2);
            this.SplitTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SplitTextBox.Location = new System.Drawing.Point(53, 57);
            this.SplitTextBox.Name = "SplitTextBox";
            this.SplitTextBox.Size = new System.Drawing.Size(307, 20);
            this.SplitTextBox.TabIndex = 13;
            // 
            // SplitText
            // 
            this.SplitText.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.SplitText.AutoSize = true;
            this.SplitText.Location = new System.Drawing.Point(3, 60);
            this.SplitText.Name = "SplitText";
            this.SplitText.Size = new System.Drawing.Size(44, 13);
            this.SplitText.TabIndex = 12;
            this.SplitText.Text = "_SplitID";
            this.SplitText.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // FlowCombo
            // 
            this.FlowCombo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel1.SetColumnSpan(this.FlowCombo, 2);
            this.FlowCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.FlowCombo.FormattingEnabled = true;
            this.FlowCombo.Location = new System.Drawing.Point(53, 30);
            this.FlowCombo.Name = "FlowCombo";
            this.FlowCombo.Size = new System.Drawing.Size(307, 21);
            this.FlowCombo.TabIndex = 11;
            // 
            // FlowText
            // 
            this.FlowText.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.FlowText.AutoSize = true;
            this.FlowText.Location = new System.Drawing.Point(3, 34);
            this.FlowText.Name = "FlowText";
            this.FlowText.Size = new System.Drawing.Size(44, 13);
            this.FlowText.TabIndex = 10;
            this.FlowText.Text = "_FLOW";
            // 
            // UserCombo
            // 
            this.UserCombo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel1.SetColumnSpan(this.UserCombo, 2);
            this.UserCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.UserCombo.FormattingEnabled = true;
            this.UserCombo.Location = new System.Drawing.Point(53, 3);
            this.UserCombo.Name = "UserCombo";
            this.UserCombo.Size = new System.Drawing.Size(307, 21);
            this.UserCombo.TabIndex = 9;
            this.UserCombo.SelectedValueChanged += new System.EventHandler(this.UserCombo_SelectedValueChanged);
            // 
            // UserText
            // 
            this.UserText.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.UserText.AutoSize = true;
            this.UserText.Location = new System.Drawing.Point(3, 7);
            this.UserText.Name = "UserText";
            this.UserText.Size = new System.Drawing.Size(35, 13);
            this.UserText.TabIndex = 8;
            this.UserText.Text = "_User";
            // 
            // TableLayoutPanel1
            // 
            this.TableLayoutPanel1.AutoSize = true;
            this.TableLayoutPanel1.ColumnCount = 3;
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.TableLayoutPanel1.Controls.Add(this.CancelBtn, 2, 3);
            this.TableLayoutPanel1.Controls.Add(this.SplitTextBox, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.AddBtn, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.FlowCombo, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.SplitText, 0, 2);
            this.TableLayoutPanel1.Controls.Add(this.UserCombo, 1, 0);
            this.TableLayoutPanel1.Controls.Add(this.UserText, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.FlowText, 0, 1);
            this.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 4;
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TableLayoutPanel1.Size = new System.Drawing.Size(363, 122);
            this.TableLayoutPanel1.TabIndex = 16;
            // 
            // AddSplitRelationCreditorForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.AutoSize = true;
            this.ClientSize = new System.Drawing.Size(363, 122);
            this.Controls.Add(this.TableLayoutPanel1);
            this.Cursor = System.Windows.Forms.Cursors.Default;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AddSplitRelationCreditorForm";
            this.Text = "Split";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        private TableLayoutPanel TableLayoutPanel1;

        #endregion Windows Form Designer generated code
    }
}
