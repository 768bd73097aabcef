/*
 * A DevExpress user control that serves as a base for dashboard modules, with empty virtual hooks
 * for WindowsUI navigation, initialization and refresh, plus a company selection and period held
 * in static state.
 */
#region

using System;
using System.Collections.Generic;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Docking2010.Views.WindowsUI;
using DevExpress.XtraEditors;

#endregion

namespace SyveZa.BatchFlow4.Interface.Controls.Dashboard.Modules
{
    public class BaseModule : XtraUserControl, ISupportNavigation
    {
        public BaseModule()
        {
        }

        /// <summary>
        /// These are static, so one value is shared by every instance and subclass. The list stays
        /// null until something assigns it.
        /// </summary>
        public static List<Guid> SelectedCompanies { get; set; }
        public static DateTime StartPeriod { get; set; }
        public static DateTime EndPeriod { get; set; }

        public virtual void Init(BarManager menuManager)
        {
        }

        public virtual void OnNavigatedFrom(INavigationArgs args)
        {
        }

        public virtual void OnNavigatedTo(INavigationArgs args)
        {
        }

        public virtual void RefreshData()
        {
        }
    }
}
