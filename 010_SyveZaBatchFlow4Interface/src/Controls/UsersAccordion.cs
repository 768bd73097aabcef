/*
 * Fills the user list panel: callers set `users`, then call Initialize, which appends one
 * accordion item per user with a "Fjern" context button styled like the designer's sample item. It
 * then raises the control's minimum height so every item fits, and records the resulting size in
 * `accordionSize`.
 */
using DevExpress.XtraBars.Navigation;
using Syveza.BFOnline.Library.DTO;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public partial class UsersAccordion : UserControl
    {
        /// <summary>
        /// Must be assigned before Initialize, because the loop enumerates it directly.
        /// </summary>
        public List<User> users { get; set; }
        public Size accordionSize { get; set; }

        public UsersAccordion()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Each call appends elements without clearing earlier ones, so calling it twice lists
        /// every user twice.
        /// </summary>
        internal void Initialize()
        {
            initializeUsers();
        }

        private void initializeUsers()
        {
            foreach (User u in users)
            {
                // Each user gets its own button instance with a freshly generated Id.
                AccordionContextButton accordionContextButton1 = new AccordionContextButton();
                AccordionControlElement accordionControlElement1 = new AccordionControlElement();

                accordionContextButton1.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Center;
                accordionContextButton1.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Center;
                accordionContextButton1.AppearanceHover.BackColor = Color.FromArgb(186, 28, 104);
                accordionContextButton1.AppearanceHover.ForeColor = Color.White;
                accordionContextButton1.AppearanceHover.Options.UseBackColor = true;
                accordionContextButton1.AppearanceHover.Options.UseForeColor = true;
                accordionContextButton1.AppearanceNormal.BackColor = Color.FromArgb(162, 26, 91);
                accordionContextButton1.AppearanceNormal.ForeColor = Color.White;
                accordionContextButton1.AppearanceNormal.Options.UseBackColor = true;
                accordionContextButton1.AppearanceNormal.Options.UseForeColor = true;
                accordionContextButton1.Caption = "Fjern";
                accordionContextButton1.Id = Guid.NewGuid();
                accordionContextButton1.Name = "btnRemoveUser";
                accordionContextButton1.Padding = new Padding(18, 2, 18, 5);
                accordionContextButton1.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
                accordionControlElement1.ContextButtons.Add(accordionContextButton1);
                accordionControlElement1.ImageOptions.SvgImage = Properties.Resources.user_grey;
                // The element is keyed by e-mail address, so two users with the same address get
                // identically named elements.
                accordionControlElement1.Name = u.eMail;
                accordionControlElement1.Style = ElementStyle.Item;
                accordionControlElement1.Text = u.Name + " (" + u.eMail + ")";

                usersAccordionControl.Elements.AddRange(new AccordionControlElement[] { accordionControlElement1 });
            }

            // One item height per user is added to the current height, for example 32 × 3 users +
            // 133 = 229. A width of 0 leaves the width unconstrained.
            MinimumSize = new Size(0, usersAccordionControl.ItemHeight * users.Count + this.Size.Height);
            // Read after MinimumSize is set, so this captures any growth the new minimum forced on
            // the control.
            this.accordionSize = this.Size;
        }
    }
}
