using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Syveza.Entities;
using Syveza;
using static Syveza.Enumerations;

namespace SyveZa.BatchFlow4.EditControls.CboSelectFlow
{
    [DesignerGenerated()]
    public partial class ctrlCBOSelectFlow : UserControl
    {
        
        // UserControl overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            CboFlow = new ComboBox();
            ContextMenuStrip1 = new ContextMenuStrip(components);
            btnUpdate = new ToolStripMenuItem();
            txtReadonly = new TextBox();
            this.cboFlowGroup = new System.Windows.Forms.ComboBox();
            ContextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // CboFlow
            // 
            CboFlow.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            CboFlow.AutoCompleteSource = AutoCompleteSource.ListItems;
            CboFlow.ContextMenuStrip = ContextMenuStrip1;
            CboFlow.Dock = DockStyle.Top;
            CboFlow.FormattingEnabled = true;
            CboFlow.Location = new System.Drawing.Point(100, 20);
            CboFlow.Name = "CboFlow";
            CboFlow.Size = new System.Drawing.Size(500, 21);
            CboFlow.TabIndex = 0;
            // 
            // ContextMenuStrip1
            // 
            ContextMenuStrip1.Items.AddRange(new ToolStripItem[] { btnUpdate });
            ContextMenuStrip1.Name = "ContextMenuStrip1";
            ContextMenuStrip1.Size = new System.Drawing.Size(123, 26);
            // 
            // btnUpdate
            // 
            btnUpdate.Name = "btnUpdate";
            btnUpdate.Size = new System.Drawing.Size(122, 22);
            btnUpdate.Text = "__Update";
            // 
            // txtReadonly
            // 
            txtReadonly.BackColor = System.Drawing.Color.LightSteelBlue;
            txtReadonly.Dock = DockStyle.Top;
            txtReadonly.ForeColor = System.Drawing.Color.Black;
            txtReadonly.Location = new System.Drawing.Point(0, 0);
            txtReadonly.Name = "txtReadonly";
            txtReadonly.ReadOnly = true;
            txtReadonly.Size = new System.Drawing.Size(600, 20);
            txtReadonly.TabIndex = 5;
            txtReadonly.Visible = false;
            // 
            // cboFlowGroup
            // 
            this.cboFlowGroup.Dock = System.Windows.Forms.DockStyle.Left;
            this.cboFlowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboFlowGroup.DropDownWidth = 200;
            this.cboFlowGroup.FormattingEnabled = true;
            this.cboFlowGroup.Location = new System.Drawing.Point(0, 20);
            this.cboFlowGroup.Name = "cboFlowGroup";
            this.cboFlowGroup.Size = new System.Drawing.Size(100, 21);
            this.cboFlowGroup.TabIndex = 6;
            this.cboFlowGroup.Visible = false;
            // 
            // ctrlCBOSelectFlow
            // 
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.Controls.Add(CboFlow);
            this.Controls.Add(this.cboFlowGroup);
            this.Controls.Add(txtReadonly);
            this.Name = "ctrlCBOSelectFlow";
            this.Size = new System.Drawing.Size(600, 154);
            ContextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        internal virtual ComboBox CboFlow
        {
            get
            {
                    return _CboFlow;
                }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler obj0 = CboFlow_Leave;
                EventHandler obj1 = CboFlow_Click;
                EventHandler obj2 = CboFlow_SelectedIndexChanged;
                if (_CboFlow != null)
                {
                    _CboFlow.Leave -= obj0;
                    _CboFlow.Click -= obj1;
                    _CboFlow.Enter -= obj1;
                    _CboFlow.SelectedIndexChanged -= obj2;
                }

                _CboFlow = value;
                if (_CboFlow != null)
                {
                    _CboFlow.Leave += obj0;
                    _CboFlow.Click += obj1;
                    _CboFlow.Enter += obj1;
                    _CboFlow.SelectedIndexChanged += obj2;
                }
            }
        }

        internal virtual ContextMenuStrip ContextMenuStrip1
        {
            get
            {
                return _ContextMenuStrip1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ContextMenuStrip1 = value;
            }
        }

        internal virtual ToolStripMenuItem btnUpdate
        {
            get
            {
                return _btnUpdate;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler oldHandler = btnUpdate_Click;
                if (_btnUpdate != null)
                {
                    _btnUpdate.Click -= oldHandler;
                }
                _btnUpdate = value;
                if (_btnUpdate != null)
                {
                    _btnUpdate.Click += oldHandler;
                }
            }
        }

        internal virtual TextBox txtReadonly
        {
            get
            {
                return _txtReadonly;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtReadonly = value;
            }
        }

        internal virtual ComboBox cboFlowGroup
        {
            get
            {
                    return _cboFlowGroup;
                }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler oldHandler = cboFlowGroup_DropDown;
                EventHandler obj1 = cboFlowGroup_SelectedIndexChanged;
                if (_cboFlowGroup != null)
                {
                    _cboFlowGroup.DropDown -= oldHandler;
                    _cboFlowGroup.SelectedIndexChanged -= obj1;
                }

                _cboFlowGroup = value;
                if (_cboFlowGroup != null)
                {
                    _cboFlowGroup.DropDown += oldHandler;
                    _cboFlowGroup.SelectedIndexChanged += obj1;
                }
            }
        }

        // Event declarations
        public event SelectedChangedEventHandler SelectedChanged
        {
            add
            {
                SelectedChangedEvent = (SelectedChangedEventHandler)Delegate.Combine(SelectedChangedEvent, value);
            }
            remove
            {
                SelectedChangedEvent = (SelectedChangedEventHandler)Delegate.Remove(SelectedChangedEvent, value);
            }
        }

        private StepflowProfile _SelectedItem
        {
            get
            {
                return __SelectedItem;
            }

            set
            {
                __SelectedItem = value;
            }
        }
        private ComboBox _CboFlow;
        private ContextMenuStrip _ContextMenuStrip1;
        private ToolStripMenuItem _btnUpdate;
        private TextBox _txtReadonly;
        private ComboBox _cboFlowGroup;
        private SelectedChangedEventHandler SelectedChangedEvent;
        private StepflowProfile __SelectedItem;
    }
}
