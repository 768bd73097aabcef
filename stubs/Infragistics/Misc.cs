// Stand-in for Infragistics WinForms Misc controls (buttons, labels, panels, group boxes, tiles),
// not the vendor's code: each derives from the nearest WinForms control. Written from the callers.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public enum GroupBoxBorderStyle { Default, None, Office2007Ribbon }
    public enum GroupBoxHeaderPosition { Default, TopOutsideBorder }
    public enum GroupBoxCaptionAlignment { Default, Near, Center, Far }
    public enum GroupBoxExpansionIndicator { Default, None, Near, Far }
    public enum GroupBoxViewStyle { Default, Standard, Office2000, Office2003, Office2007, VisualStudio2005 }

    public class UltraButton : Button { }

    public class UltraLabel : Label
    {
        /// <summary>
        /// Stored but never applied to the label's look, unlike Infragistics, where the appearance
        /// sets the label's colours and font.
        /// </summary>
        public Appearance Appearance { get; set; } = new Appearance();
    }

    /// <summary>Panel whose child controls live in ClientArea.</summary>
    public class UltraPanel : Panel
    {
        public UltraPanel()
        {
            ClientArea = new Panel { Dock = DockStyle.Fill };
            ClientArea.Paint += (s, e) => PaintClient?.Invoke(this, e);
            Controls.Add(ClientArea);
        }

        public Panel ClientArea { get; }
        public event PaintEventHandler PaintClient;
    }

    public class UltraGroupBox : GroupBox, ISupportInitialize
    {
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public GroupBoxBorderStyle BorderStyle { get; set; }
        public GroupBoxHeaderPosition HeaderPosition { get; set; }
        public GroupBoxCaptionAlignment CaptionAlignment { get; set; }
        public GroupBoxViewStyle ViewStyle { get; set; }
        public string StyleSetName { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        /// <summary>The frame and the caption as written: an "&amp;" in the caption shows, it marks no mnemonic.</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            // BorderStyle, HeaderPosition, CaptionAlignment, ViewStyle and HeaderAppearance are
            // only stored and this painting ignores them, whereas the Infragistics group box draws
            // by them.
            const TextFormatFlags flags = TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine;
            var caption = new Rectangle(new Point(8, 0), TextRenderer.MeasureText(e.Graphics, Text, Font, Size.Empty, flags));
            var state = e.Graphics.Save();
            if (Text.Length > 0) e.Graphics.ExcludeClip(caption);
            ControlPaint.DrawBorder3D(e.Graphics, new Rectangle(0, Font.Height / 2, Width, Height - Font.Height / 2), Border3DStyle.Etched);
            e.Graphics.Restore(state);
            TextRenderer.DrawText(e.Graphics, Text, Font, caption, Enabled ? ForeColor : SystemColors.GrayText, flags);
        }
    }

    /// <summary>Group box that folds to its header: a click on the header toggles Expanded.</summary>
    public class UltraExpandableGroupBox : UltraGroupBox
    {
        private const int HeaderHeight = 21;
        private bool _expanded = true;
        private Size _expandedSize;

        public GroupBoxExpansionIndicator ExpansionIndicator { get; set; }
        public Size ExpandedSize { get => _expanded ? Size : _expandedSize; set { _expandedSize = value; if (_expanded) Size = value; } }

        public event CancelEventHandler ExpandedStateChanging;

        public bool Expanded
        {
            get => _expanded;
            set
            {
                if (value == _expanded) return;
                var e = new CancelEventArgs();
                ExpandedStateChanging?.Invoke(this, e);
                if (e.Cancel) return;
                if (!value) _expandedSize = Size;
                _expanded = value;
                Size = value ? _expandedSize : new Size(Width, HeaderHeight);
                foreach (Control c in Controls) c.Visible = value;
            }
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Y < HeaderHeight) Expanded = !Expanded;
        }
    }

    public class UltraExpandableGroupBoxPanel : Panel { }

    /// <summary>A captioned tile.</summary>
    public class UltraTile : Panel
    {
        /// <summary>
        /// The caption is stored but never drawn, while an Infragistics tile shows it in its
        /// header.
        /// </summary>
        public string Caption { get; set; }
    }
}
