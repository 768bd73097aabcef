using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Runtime.Versioning;

namespace SyveZa.BatchFlow4.Controls.Properties
{
	[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), DebuggerNonUserCode]
	internal class Resources
	{
		private static ResourceManager resourceMan;

		private static CultureInfo resourceCulture;

		internal static Bitmap currency_euro
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("currency_euro", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap date_time
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("date-time", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap delete2
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("delete2", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap document_edit
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("document_edit", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap door2
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("door2", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap icons8_calendar_25_16
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("icons8-calendar-25-16", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap icons8_cancel_16
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("icons8-cancel-16", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap icons8_payment_history_16
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("icons8-payment-history-16", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap money2
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("money2", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap NavBack
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("NavBack", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap NavForward
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("NavForward", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap NF_logo
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("NF_logo", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap refresh
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("refresh", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static Bitmap RepeatHS
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("RepeatHS", Resources.resourceCulture);
				return (Bitmap)@object;
			}
		}

		internal static DevExpress.Utils.Svg.SvgImage row_find
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("row-find", Resources.resourceCulture);
				return (DevExpress.Utils.Svg.SvgImage)@object;
			}
		}

		internal static DevExpress.Utils.Svg.SvgImage row_new
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("row-new", Resources.resourceCulture);
				return (DevExpress.Utils.Svg.SvgImage)@object;
			}
		}

		internal static DevExpress.Utils.Svg.SvgImage spacer
		{
			get
			{
				object @object = Resources.ResourceManager.GetObject("spacer", Resources.resourceCulture);
				return (DevExpress.Utils.Svg.SvgImage)@object;
			}
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		internal static ResourceManager ResourceManager
		{
			get
			{
				if (object.ReferenceEquals(Resources.resourceMan, null))
				{
					ResourceManager resourceManager = new ResourceManager("SyveZa.BatchFlow4.Controls.Properties.Resources", typeof(Resources).Assembly);
					Resources.resourceMan = resourceManager;
				}
				return Resources.resourceMan;
			}
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		internal static CultureInfo Culture
		{
			get
			{
				return Resources.resourceCulture;
			}
			set
			{
				Resources.resourceCulture = value;
			}
		}

		internal Resources()
		{
		}
	}
}
