/*
 * Declares delegate types for a list-loaded event that carries a long count, and for an
 * argument-free print event.
 */
using System.Windows.Forms;
using System.Data.SqlClient;

using Infragistics.Win.UltraWinGrid;
using Syveza.BFOnline.Library;

namespace Syveza.BFOnline.Controls.DocumentList
{
    // Delegates for event handling
	public delegate void DocListLoadedEventHandler(long docListCount);
    public delegate void PrintEventHandler();
}
