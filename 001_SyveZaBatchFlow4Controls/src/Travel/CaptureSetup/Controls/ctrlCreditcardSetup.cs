/*
 * Lets the user pick a default credit card vendor from the session's creditors and keeps that
 * vendor's creditor number in the configuration. Initialize binds the combo and sets it from the
 * stored setting before translating the label, and Save writes the combo's value back under the
 * same key.
 */
using Syveza.Entities;
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.Travel.CaptureSetup.Controls
{
	public class ctrlCreditcardSetup : UserControl
	{
		private TableLayoutPanel tableLayoutPanel1;

		private Label lblCreditcardVendor;

		internal Infragistics.Win.UltraWinGrid.UltraCombo cboVendor;

		private IContainer components = null;

		public ctrlCreditcardSetup()
		{
			this.InitializeComponent();
		}

		public void Initialize()
		{
			this.SetupVendorField();
			this.LoadTranslations();
		}

		private void LoadTranslations()
		{
			this.lblCreditcardVendor.Text = Session.Translate.GetText("TRAVEL_CREDITCARD_VENDOR");
		}

		private void Label1_Click(object sender, EventArgs e)
		{
		}

		private void TableLayoutPanel1_Paint(object sender, PaintEventArgs e)
		{
		}

		private void UltraCombo1_InitializeLayout(object sender, Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs e)
		{
		}

		public void Save()
		{
			// Stores the creditor number, not the shown name, under the key that SetupVendorField
			// reads.
			Session.Configuration.SetKeyValue("TRAVEL_DEFAULT_CREDITCARD_VENDOR", this.cboVendor.Value.ToString());
		}

		private void SetupVendorField()
		{
			string keyValue = Session.Configuration.GetKeyValue("TRAVEL_DEFAULT_CREDITCARD_VENDOR");
			this.cboVendor.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide;
			this.cboVendor.DisplayLayout.Bands[0].ColHeadersVisible = false;
			// The empty entry lets the combo show no vendor, and it also makes the ContainsKey
			// check skip any creditor whose number is empty.
			Dictionary<string, string> items = new Dictionary<string, string>
			{
				{
					"",
					""
				}
			};
			foreach (Creditor creditor in (from vendor in Session.Creditors.Items(false)
			orderby vendor.Name
			select vendor).ToList<Creditor>())
			{
				// When creditors share a number, only the first in name order is kept: two
				// creditors numbered 100, named Alpha and Beta, keep Alpha.
				if (!items.ContainsKey(creditor.CreditorNumber))
				{
					items.Add(creditor.CreditorNumber, creditor.Name);
				}
			}
			this.cboVendor.DisplayMember = "Value";
			this.cboVendor.ValueMember = "key";
			this.cboVendor.DataSource = items;
			// This is set after DataSource, so the stored number can match a bound row.
			this.cboVendor.Value = keyValue;
			this.cboVendor.DisplayLayout.Bands[0].ColHeadersVisible = false;
			this.cboVendor.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
			this.cboVendor.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
			this.cboVendor.AlwaysInEditMode = true;
		}

		private void CboVendor_Leave(object sender, EventArgs e)
		{
			// Text found inside at least one vendor name is kept, so "Air" stays when a vendor is
			// named "Nordic Air". Any other text, whitespace-only text, or text typed while
			// nothing is bound is cleared.
			if (this.cboVendor.DataSource != null && !string.IsNullOrWhiteSpace(this.cboVendor.Text.Trim()))
			{
				Dictionary<string, string> items = (Dictionary<string, string>)this.cboVendor.DataSource;
				if (!items.Where<KeyValuePair<string, string>>((KeyValuePair<string, string> vendor) => vendor.Value.Contains(this.cboVendor.Text)).Any<KeyValuePair<string, string>>())
				{
					this.cboVendor.Text = "";
					return;
				}
			}
			else
			{
				this.cboVendor.Text = "";
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
			Infragistics.Win.UltraWinGrid.UltraGridBand ultraGridBand1 = new Infragistics.Win.UltraWinGrid.UltraGridBand("", -1);
			Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn1 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Key", 0);
			Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn2 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Value", 1);
			Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance12 = new Infragistics.Win.Appearance();
			this.tableLayoutPanel1 = new TableLayoutPanel();
			this.lblCreditcardVendor = new Label();
			this.cboVendor = new Infragistics.Win.UltraWinGrid.UltraCombo();
			this.tableLayoutPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.cboVendor)).BeginInit();
			base.SuspendLayout();
			this.tableLayoutPanel1.ColumnCount = 2;
			this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
			this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle());
			this.tableLayoutPanel1.Controls.Add(this.cboVendor, 1, 0);
			this.tableLayoutPanel1.Controls.Add(this.lblCreditcardVendor, 0, 0);
			this.tableLayoutPanel1.Dock = DockStyle.Fill;
			this.tableLayoutPanel1.Location = new Point(0, 0);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 2;
			this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
			this.tableLayoutPanel1.Size = new Size(361, 360);
			this.tableLayoutPanel1.TabIndex = 0;
			this.tableLayoutPanel1.Paint += new PaintEventHandler(this.TableLayoutPanel1_Paint);
			this.lblCreditcardVendor.AutoSize = true;
			this.lblCreditcardVendor.Location = new Point(3, 3);
			this.lblCreditcardVendor.Margin = new Padding(3);
			this.lblCreditcardVendor.Name = "lblCreditcardVendor";
			this.lblCreditcardVendor.Size = new Size(95, 13);
			this.lblCreditcardVendor.TabIndex = 1;
			this.lblCreditcardVendor.Text = "_CreditcardVendor";
			this.lblCreditcardVendor.Click += new EventHandler(this.Label1_Click);
			appearance1.BackColor = SystemColors.Window;
			appearance1.BorderColor = SystemColors.InactiveCaption;
			this.cboVendor.DisplayLayout.Appearance = appearance1;
			ultraGridColumn1.Header.Caption = "";
			ultraGridColumn1.Header.VisiblePosition = 0;
			ultraGridColumn2.Header.VisiblePosition = 1;
			ultraGridBand1.Columns.AddRange(new object[]
			{
				ultraGridColumn1,
				ultraGridColumn2
			});
			this.cboVendor.DisplayLayout.BandsSerializer.Add(ultraGridBand1);
			this.cboVendor.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
			this.cboVendor.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
			appearance2.BackColor = SystemColors.ActiveBorder;
			appearance2.BackColor2 = SystemColors.ControlDark;
			appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
			appearance2.BorderColor = SystemColors.Window;
			this.cboVendor.DisplayLayout.GroupByBox.Appearance = appearance2;
			appearance3.ForeColor = SystemColors.GrayText;
			this.cboVendor.DisplayLayout.GroupByBox.BandLabelAppearance = appearance3;
			this.cboVendor.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
			appearance4.BackColor = SystemColors.ControlLightLight;
			appearance4.BackColor2 = SystemColors.Control;
			appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
			appearance4.ForeColor = SystemColors.GrayText;
			this.cboVendor.DisplayLayout.GroupByBox.PromptAppearance = appearance4;
			this.cboVendor.DisplayLayout.MaxColScrollRegions = 1;
			this.cboVendor.DisplayLayout.MaxRowScrollRegions = 1;
			appearance5.BackColor = SystemColors.Window;
			appearance5.ForeColor = SystemColors.ControlText;
			this.cboVendor.DisplayLayout.Override.ActiveCellAppearance = appearance5;
			appearance6.BackColor = SystemColors.Highlight;
			appearance6.ForeColor = SystemColors.HighlightText;
			this.cboVendor.DisplayLayout.Override.ActiveRowAppearance = appearance6;
			this.cboVendor.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
			this.cboVendor.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
			appearance7.BackColor = SystemColors.Window;
			this.cboVendor.DisplayLayout.Override.CardAreaAppearance = appearance7;
			appearance8.BorderColor = Color.Silver;
			appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
			this.cboVendor.DisplayLayout.Override.CellAppearance = appearance8;
			this.cboVendor.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect;
			this.cboVendor.DisplayLayout.Override.CellPadding = 0;
			appearance9.BackColor = SystemColors.Control;
			appearance9.BackColor2 = SystemColors.ControlDark;
			appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
			appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
			appearance9.BorderColor = SystemColors.Window;
			this.cboVendor.DisplayLayout.Override.GroupByRowAppearance = appearance9;
			appearance10.TextHAlignAsString = "Left";
			this.cboVendor.DisplayLayout.Override.HeaderAppearance = appearance10;
			this.cboVendor.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle;
			this.cboVendor.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
			appearance11.BackColor = SystemColors.Window;
			appearance11.BorderColor = Color.Silver;
			this.cboVendor.DisplayLayout.Override.RowAppearance = appearance11;
			this.cboVendor.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
			appearance12.BackColor = SystemColors.ControlLight;
			this.cboVendor.DisplayLayout.Override.TemplateAddRowAppearance = appearance12;
			this.cboVendor.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
			this.cboVendor.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate;
			this.cboVendor.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
			this.cboVendor.Dock = DockStyle.Fill;
			this.cboVendor.Location = new Point(157, 3);
			this.cboVendor.Name = "cboVendor";
			this.cboVendor.Size = new Size(201, 22);
			this.cboVendor.TabIndex = 31;
			this.cboVendor.Leave += new EventHandler(this.CboVendor_Leave);
			base.AutoScaleDimensions = new SizeF(6f, 13f);
			base.AutoScaleMode = AutoScaleMode.Font;
			base.Controls.Add(this.tableLayoutPanel1);
			base.Name = "ctrlCreditcardSetup";
			base.Size = new Size(361, 360);
			this.tableLayoutPanel1.ResumeLayout(false);
			this.tableLayoutPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.cboVendor)).EndInit();
			base.ResumeLayout(false);
		}
	}
}
