/*
 * Shows the accounting rows of one item in a WPF DataGrid and compares their rounded total with a
 * document amount. Setting Item calls Load, which first writes the previous table's deleted, added
 * and changed rows through stored procedures and logs history. Load then publishes that table's
 * status and builds a new table, its columns and the saved column layout. Cell and collection
 * changes call RefreshInformation, which recomputes the totals and the Status field that Load
 * later publishes. TrySave checks cell validity and then reloads the same item, which is what
 * performs the write. When the "AccountingMode" setting is "1", keyboard and mouse handlers add
 * rows; LayoutUpdated records column widths and a menu item writes them to disk.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using Syveza;
using Syveza.Entities;
using SyveZa.BatchFlow.View;

namespace SyveZa.BatchFlow.View.Accounting
{
	using static Syveza.SharedSession;
	public partial class Grid: System.Windows.Controls.UserControl
	{
		#region Fields

		///  <summary>
		///  Represents the <see cref="Grid.Amount"/> dependency property.
		///  </summary>
		public static readonly DependencyProperty
			AmountProperty = DependencyProperty.Register("Amount", typeof(decimal), typeof(Grid), new FrameworkPropertyMetadata(decimal.Zero, new PropertyChangedCallback(Grid_AmountChanged)));

		///  <summary>
		///  Represents the <see cref="Grid.Item"/> dependency property.
		///  </summary>
		public static readonly DependencyProperty
			ItemProperty = DependencyProperty.Register("Item", typeof(Guid), typeof(Grid), new FrameworkPropertyMetadata(Guid.Empty, new PropertyChangedCallback(Grid_ItemChanged)));

		///  <summary>
		///  Represents the <see cref="Grid.Mode"/> dependency property.
		///  </summary>
		public static readonly DependencyProperty
			ModeProperty = DependencyProperty.Register("Mode", typeof(Mode), typeof(Grid), new FrameworkPropertyMetadata(Mode.Normal), new ValidateValueCallback(ModeProperty_Validate));

		/// <summary>
		/// Last status computed by RefreshInformation; Load sends it to the session and to
		/// AccountingStatusChanged for the table being replaced.
		/// </summary>
		private ItemAccountingStatus
			Status;

		/// <summary>
		/// Current table, or null when no item is loaded or Item is Guid.Empty;
		/// TryGetLastWritableCell and TryGetPreviousRow use it without a null check.
		/// </summary>
		private Table
			Table;

		#endregion

		#region Events

		///  <summary>
		///  Occurs when the accounting status changes.
		///  </summary>
		[UsedImplicitly]
		public event EventHandler<AccountingStatusChangedEventArgs>
			AccountingStatusChanged;

		#endregion
		#region Constructors

		///  <summary>
		///  Initializes a new instance of the <see cref="Grid"/> class.
		///  </summary>
		[UsedImplicitly]
		public Grid()
			: base()
		{
			// Deletion takes priority: every selected row the security allows is moved from Shown
			// to Hidden, so the next Load runs the delete procedure for it; selected cells are
			// cleared only when no row at all was removed.
			this.ClearCellsOrDeleteRows = new Command(() => {
				Boolean Any = false;

				// ForEachSelectedRow works on a copy of the selection, so removing rows from Shown
				// inside this loop does not change the collection being enumerated.
				this.ForEachSelectedRow(Row => {
					if (Row.Table.Security.CanDelete(Row)) {
						// Remove returns false for a row not in Shown, so a row cannot be added to
						// Hidden twice.
						if (Table.Shown.Remove(Row)) {
							Table.Hidden.Add(Row);
							Any = true;
						}
					}
				});

				if (!Any) {
					this.ForEachSelectedCell(Cell => {
						Cell.Clear();
					});
				}
			});

			// Both clone commands copy values from the row directly above in Shown; see Clone for
			// which columns are copied.
			this.CloneCells = new Command(() => {
				Clone(false);
			});
			this.CloneRows = new Command(() => {
				Clone(true);
			});
			this.DiscardCells = new Command(() => {
				this.ForEachSelectedCell(Cell => {
					Cell.Discard();
				});
			});
			// Runs each selected cell's own command with a null parameter; cells whose Command is
			// null are skipped.
			this.ExecuteCellCommands = new Command(() => {
				this.ForEachSelectedCell(Cell => {
					Cell.Command?.Execute(null);
				});
			});

			// InitializeComponent creates the named elements, so it must run before SaveColInfo
			// and the other named elements are used.
			InitializeComponent();
			SaveColInfo.Header = Session.Translate.GetText("COLUMNSWIDTH_SAVE");
			// The menu header is re-translated on every language change; both session
			// subscriptions are removed again when the invoice cache is cleared.
			Session.Translate.onLanguageChanged += new Translate.onLanguageChangedEventHandler(Translate_LanguageChanged);
			Session.Invoices.onClearAllCache += new Invoices.onClearAllCacheEventHandler(Invoices_OnClearAllCache);
		}

		/// <summary>
		/// Detaches both session handlers, this one included; removing a newly created delegate
		/// works because delegate equality compares target and method. Any exception from the
		/// unsubscribe is ignored.
		/// </summary>
		private void Invoices_OnClearAllCache()
		{
			try
			{
				Session.Translate.onLanguageChanged -= new Translate.onLanguageChangedEventHandler(Translate_LanguageChanged);
				Session.Invoices.onClearAllCache -= new Invoices.onClearAllCacheEventHandler(Invoices_OnClearAllCache);
			}
			catch (Exception)
			{ }
		}

		private void Translate_LanguageChanged()
		{
			SaveColInfo.Header = Session.Translate.GetText("COLUMNSWIDTH_SAVE");
		}
		  #endregion

		#region Event handlers

		///  <summary>
		///  Occurs when value of the CurrentCell property changes.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void DataGrid_Main_CurrentCellChanged(Object Sender, EventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "7a2cdcf1a67e824abecf9f1bb87d635c");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "69e34d9260d5d443bc0fa59f7ad73dc5");

			try {
				// A pending edit is committed only when exactly one cell is selected; with a
				// multi-cell selection the edit is left open.
				if (DataGrid_Main.SelectedCells.Count == 1) {
					DataGrid_Main.CommitEdit();
				}
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("4eed267d3014ad4bab6a84733eb4a3ab: " + Exception.Message, Exception);
			}
		}

		///  <summary>
		///  Occurs when this object received keyboard focus.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void DataGrid_Main_GotFocus(Object Sender, RoutedEventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "35d7db96c050a5488f77e489ef224e7b");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "64a9eb05b7fd714eabc631459ddc6c12");

			try {
				// In accounting mode, focusing the grid adds a first row only when the table is
				// empty, because InsertRow(false) refuses to add to a non-empty table.
				if (Session.Configuration.GetKeyValue("AccountingMode") == "1") InsertRow(false);
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("35f8a4ccafad074b9ff2d78fc7f111a8: " + Exception.Message, Exception);
			}
		}

		///  <summary>
		///  Occurs immediately before cell entered edit mode.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void DataGrid_Main_PreparingCellForEdit(Object Sender, DataGridPreparingCellForEditEventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "ff860330fda14340a90f541a9734c83a");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "8e24103a75c62047adbf96035d31199f");

			try {
				// Columns built by GetDataGridTextColumn edit through a TextBox. The caret is
				// placed after the last character with nothing selected; a different editing
				// element fails the cast and is reported.
				var TextBox = (System.Windows.Controls.TextBox)Argument.EditingElement;
				TextBox.Select(TextBox.Text.Length, 0);
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("af285e5c0a7ca84a921639cf7f6fb663: " + Exception.Message, Exception);
			}
		}

		///  <summary>
		///  Occurs when a user is about to press a key while the System.Windows.UIElement.IsKeyboardFocusWithin
		///  property is true.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void DataGrid_Main_PreviewKeyDown(Object Sender, KeyEventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "7898e717b5222e4ab86a0587df64b497");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "4d1ecc0bea0a8c44b0dfa4b583d4c7b7");

			try {
				// Rows are appended from the keyboard only when a table with at least one row is
				// loaded, no modifier key is held and accounting mode is "1".
				if ((Table != null) && (Table.Shown.Count >= 1) && (Keyboard.Modifiers == ModifierKeys.None) && (Session.Configuration.GetKeyValue("AccountingMode") == "1")) {
					switch (Argument.Key) {
					// Enter or Down with any selected cell in the last shown row appends a row.
					// The key is not marked handled, so the grid still processes it.
					case Key.Return:
					case Key.Down: {
							Row LastRow = Table.Shown.Last();
							Boolean LastRowSelected = false;

							this.ForEachSelectedCell(Cell => {
								if (Cell.Row == LastRow) LastRowSelected = true;
							});

							if (LastRowSelected) InsertRow(true);
						}
						break;
					// Tab appends a row only when the selected cells include the last writable
					// cell, as found by TryGetLastWritableCell. Marking the key handled stops the
					// grid from processing this Tab.
					case Key.Tab: {
							Boolean LastCellSelected = false;
							if (this.TryGetLastWritableCell(out var LastCell)) {
								this.ForEachSelectedCell(Cell => {
									if (Cell == LastCell) LastCellSelected = true;
								});
							}

							if (LastCellSelected) {
								InsertRow(true);
								Argument.Handled = true;
							}
						}
						break;
					}
				}
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("03572d6f8c85e34b98230c98d583ad2b: " + Exception.Message, Exception);
			}
		}

		///  <summary>
		///  Occurs when any mouse button is pressed while the mouse pointer is over
		///  this object.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void DataGrid_Main_PreviewMouseDown(Object Sender, MouseButtonEventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "508640d06dec8f43b13e53d816d0f2c2");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "c0443241fbf716489231a54198cc1848");

			try {
				if (Session.Configuration.GetKeyValue("AccountingMode") == "1") {
					// Inserting a row succeeds only on an empty table; in that case the click is
					// swallowed. When rows exist, the click passes through unchanged.
					if (InsertRow(false)) Argument.Handled = true;
				}
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("7f26dda2bc69bf4eaed4bcec690c6da2: " + Exception.Message, Exception);
			}
		}

		///  <summary>
		///  Handles changes to the <see cref="Grid.Amount"/> property.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "0", Justification = RationaleEvents.SourceIsIrrelevant)]
		private static void Grid_AmountChanged(DependencyObject Source, DependencyPropertyChangedEventArgs Argument) {
			// Existing rows keep their own amounts; only the displayed totals and the status are
			// recomputed against the new document amount.
			if (Source == null) throw new ArgumentNullException(nameof(Source), "9a4233f85b8b524e93516c09bf846ceb");

			try {
				Grid Grid = (Grid)Source;
				Grid.RefreshInformation();
			}
			catch (Exception Exception) {
#pragma warning disable CA1062
				Session.Exceptions.Report("9b7d198631289f4894a14fad058c3d7e: " + Exception.Message, Exception);
#pragma warning restore CA1062
			}
		}

		///  <summary>
		///  Handles changes to the <see cref="Grid.Item"/> property.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "0", Justification = RationaleEvents.SourceIsIrrelevant)]
		private static void Grid_ItemChanged(DependencyObject Source, DependencyPropertyChangedEventArgs Argument) {
			if (Source == null) throw new ArgumentNullException(nameof(Source), "19974f5d14a773439a8a60744c0807ad");

			try {
				Grid Grid = (Grid)Source;
				// Loading the new item first flushes the previous table. The Boolean result is
				// discarded here, so a failed write is reported only by TryExecute's message box.
				Grid.Load((Guid)Argument.NewValue);
			}
			catch (Exception Exception) {
#pragma warning disable CA1062
				Session.Exceptions.Report("688b21707f0bbf4f95e0dd37cd9a4057: " + Exception.Message, Exception);
#pragma warning restore CA1062
			}
		}

		///  <summary>
		///  Determines whether specified value is a valid <see cref="Grid.Mode"/> value.
		///  </summary>
		///  <returns> <see langword="true"/> when specified value is valid; otherwise <see langword="false"/>. </returns>
		private static Boolean ModeProperty_Validate(Object Value) {
			// Besides rejecting values of another type, IsDefined rejects integers cast to Mode
			// that match none of its members, for example (Mode)99.
			return (Value is Mode) && Enum.IsDefined(typeof(Mode), Value);
		}

		///  <summary>
		///  Occurs when the row collection has changed.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void ObservableCollection_CollectionChanged(Object Sender, NotifyCollectionChangedEventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "a6ee0e09cf602a4486802f74478dee05");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "55fc85ee99a9104d928392ecaddfcfc6");

			try {
				// Adding or removing shown rows changes the accounted total, so the totals and
				// status are recomputed.
				RefreshInformation();
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("2a7b66973f350b4481b211ec8cd1dcd5: " + Exception.Message, Exception);
			}
		}

		///  <summary>
		///  Occurs when one of the cells is changed.
		///  </summary>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = RationaleEvents.SenderIsIrrelevant)]
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = RationaleEvents.ArgumentIsIrrelevant)]
		private void Table_CellChanged(Object Sender, EventArgs Argument) {
			if (Sender == null) throw new ArgumentNullException(nameof(Sender), "f002aa1560a3f942af3288b37bd08a03");
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "fac29b2f61faba4dbff6a2c3e37c6b71");

			try {
				// Any cell edit may change an Amount cell, so the totals are recomputed after
				// every change.
				RefreshInformation();
			}
			catch (Exception Exception) {
				Session.Exceptions.Report("ec7cc190fa4d314d8e14db11bfbfe3cf: " + Exception.Message, Exception);
			}
		}

		#endregion
		#region Public properties

		///  <summary>
		///  Gets command that clears cells or deletes row.
		///  </summary>
		public ICommand
			ClearCellsOrDeleteRows { get; }

		///  <summary>
		///  Gets command that clone cells.
		///  </summary>
		public ICommand
			CloneCells { get; }

		///  <summary>
		///  Gets command that clone rows.
		///  </summary>
		public ICommand
			CloneRows { get; }

		///  <summary>
		///  Gets command that discards cells.
		///  </summary>
		public ICommand
			DiscardCells { get; }

		///  <summary>
		///  Gets command that executes cell commands.
		///  </summary>
		public ICommand
			ExecuteCellCommands { get; }

		///  <summary>
		///  Gets or sets amount.
		///  </summary>
		public Decimal Amount {
			get {
				return (Decimal)this.GetValue(AmountProperty);
			}
			set {
				this.SetValue(AmountProperty, value);
			}
		}

		///  <summary>
		///  Gets a value indicating whether something has changed.
		///  </summary>
		public Boolean Changed
			=> this.Table != null && this.Table.Changed;

		///  <summary>
		///  Gets or sets item.
		///  </summary>
		public Guid Item {
			get {
				return (Guid)this.GetValue(ItemProperty);
			}
			set {
				this.SetValue(ItemProperty, value);
			}
		}

		///  <summary>
		///  Gets or sets writability mode.
		///  </summary>
		public SyveZa.BatchFlow.View.Accounting.Mode Mode {
			get {
				return (Mode)this.GetValue(ModeProperty);
			}
			set {
				this.SetValue(ModeProperty, value);
			}
		}

		#endregion
		#region Private methods

		/// <summary>
		/// Maps the saved column properties of the current tree item onto the grid columns,
		/// matching "Accounting_" plus the column name case-insensitively. A property is used only
		/// if its display index is in range and not yet taken and its width is at least 1; a
		/// rejected match still ends the search for that property. Saved widths become star units,
		/// so saved widths of 100 and 200 share the space in a 1:2 ratio.
		/// </summary>
		private Boolean ApplyLayout()
		{
			TreeMenuItem Selected = Session.Invoices.CurrentTreeItem;
			if (Selected != null)
			{
				var Dictionary = new Dictionary<DataGridColumn, EditColumnProperty>();
				var Inserted = new HashSet<Int32>();

				var Properties = Session.EditColumnProperties.GetProperties(Selected.Id);

				foreach (var Property in Properties)
				{
					foreach (DataGridColumn DataGridColumn in DataGrid_Main.Columns)
					{
						if (String.Equals("Accounting_" + Grid.GetColumn(DataGridColumn).Name, Property.ColumnName, StringComparison.OrdinalIgnoreCase))
						{
							var DisplayIndex = Property.DisplayIndex;
							if ((DisplayIndex >= 0) && (DisplayIndex < DataGrid_Main.Columns.Count) && (Property.Width >= 1) && Inserted.Add(DisplayIndex))
							{
								Dictionary[DataGridColumn] = Property;
								break;
							}
							else
							{
								break;
							}
						}
					}
				}
				// The layout is all or nothing. With five columns and only four acceptable
				// properties, nothing changes and false is returned, so Load numbers the columns
				// in order.
				if (Dictionary.Count == DataGrid_Main.Columns.Count)
				{
					foreach (var Pair in Dictionary)
					{
						Pair.Key.DisplayIndex = Pair.Value.DisplayIndex;
						Pair.Key.Width = new DataGridLength(Pair.Value.Width, DataGridLengthUnitType.Star);
						Debug.Print("ApplyLayout: Column: " + Pair.Value.ColumnName + " / Width 1: " + Pair.Value.Width.ToString() + " / Width 2: " + Pair.Key.Width.ToString());
						// Columns are created fresh by Load and start visible, so only hiding is
						// needed here.
						if (!Pair.Value.Visible) Pair.Key.Visibility = Visibility.Collapsed;
					}

					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Each selected cell whose row has a predecessor in Shown takes its value from that row;
		/// the first row has none and is skipped. With All set, every column except Amount and Id
		/// is copied, so the row keeps its own amount and identity. A row with several selected
		/// cells is copied once per cell.
		/// </summary>
		private void Clone(Boolean All)
		{
			foreach (DataGridCellInfo DataGridCellInfo in DataGrid_Main.SelectedCells) {
				if (DataGridCellInfo.Item is Row Row) {
					if (this.TryGetPreviousRow(Row, out Row Previous)) {
						if (All) {
							foreach (Column _Column in this.Table.Columns) {
								if (_Column.Name != "Amount" && _Column.Name != "Id") {
									Row.Cells[_Column.Name].Value = Previous.Cells[_Column.Name].Value;
								}
							}
						}
						else {
							Column Column = Grid.GetColumn(DataGridCellInfo.Column);
							Row.Cells[Column.Name].Value = Previous.Cells[Column.Name].Value;
						}
					}
				}
			}
		}

		/// <summary>
		/// Resolves each selected grid cell to the row's Cell through the header's Column. Selected
		/// items that are not Row, such as the grid's new-item placeholder, are skipped.
		/// </summary>
		private void ForEachSelectedCell(Action<Cell> Action) {
			if (Action == null) throw new ArgumentNullException(nameof(Action), "17250479070ecd40bbb2a75210d58fc8");

			foreach (DataGridCellInfo DataGridCellInfo in DataGrid_Main.SelectedCells) {
				if (DataGridCellInfo.Item is Row Row) {
					Action(Row.Cells[Grid.GetColumn(DataGridCellInfo.Column).Name]);
				}
			}
		}

		private void ForEachSelectedRow(Action<Row> Action) {
			if (Action == null) throw new ArgumentNullException(nameof(Action), "dd81209094760f4c80a4a86a6adf0b46");

			// Copying to an array lets callers remove rows from Shown while the loop runs.
			foreach (Object Object in DataGrid_Main.SelectedItems.Cast<Object>().Select(Item => Item).ToArray()) {
				if (Object is Row Row) {
					Action(Row);
				}
			}
		}

		/// <summary>
		/// Only shown rows count, so rows moved to Hidden for deletion drop out of the total. Raw
		/// must be a boxed decimal for the cast. Math.Round uses banker's rounding by default:
		/// 0.125 becomes 0.12 and 0.135 becomes 0.14.
		/// </summary>
		internal static Decimal GetAccountingAmount(Table Table)
		{
			if (Table == null) throw new ArgumentNullException(nameof(Table), "490854215afd2a40a9950d80e563e324");

			Decimal Result = default(Decimal);

			foreach (Row Row in Table.Shown)
				//  Раньше тут был код SUM(AMOUNT) без округления - при неаккуратном вводе пользователем значения 88.22 + 88.22 + 33.34 могло появиться в итоге 211.780000000000000000000000000000001, 
				//  что не могло равняться сумме документа. 
				//  Строка ниже была заменена на округление до 2 знаков. Это, надеюсь, решит такие проблемы раз и навсегда. 
				Result += Math.Round((Decimal)Row.Cells[nameof(Columns.Amount)].Raw, 2);

			return Result;
		}

		/// <summary>
		/// Recovers the model Column from the Tag that GetTextBlock put on the header; this works
		/// only for columns whose header was built by GetTextBlock.
		/// </summary>
		internal static Column GetColumn(DataGridColumn DataGridColumn)
		{
			if (DataGridColumn == null) throw new ArgumentNullException(nameof(DataGridColumn), "cc48297171d46d439d86a2d50ff1cb93");

			var TextBlock = (System.Windows.Controls.TextBlock)DataGridColumn.Header;
			return (Column)TextBlock.Tag;
		}

		[return: NotNull]
		private static DataGridTextColumn GetDataGridTextColumn(Column Column, ResourceDictionary Resources)
		{
			if (Column == null) throw new ArgumentNullException(nameof(Column), "abb30d990e833242869ca7fe76372945");
			if (Resources == null) throw new ArgumentNullException(nameof(Resources), "8850adf79cc09949af569e68e2412fa0");

			var DataGridTextColumn = new DataGridTextColumn();

			// For a column named Amount the display path is "Cells[Amount].Value", while sorting
			// uses "Cells[Amount].Raw", so the grid sorts by the underlying value rather than by
			// the displayed text.
			DataGridTextColumn.Binding = new System.Windows.Data.Binding(FormattableString.Invariant($"{nameof(Row.Cells)}[{Column.Name}].{nameof(Cell.Value)}"));
			DataGridTextColumn.Header = Grid.GetTextBlock(Column);
			DataGridTextColumn.IsReadOnly = !Column.Writable;
			DataGridTextColumn.SortMemberPath = FormattableString.Invariant($"{nameof(Row.Cells)}[{Column.Name}].{nameof(Cell.Raw)}");

			// Inverted columns get right-aligned cell, editor and header styles; the other columns
			// get left-aligned cell styles and keep the default header style. All styles come from
			// this control's resources.
			if (Column.Inverted)
			{
				DataGridTextColumn.EditingElementStyle = (Style)Resources["TextBox_Right"];
				DataGridTextColumn.ElementStyle = (Style)Resources["TextBlock_Right"];
				DataGridTextColumn.HeaderStyle = (Style)Resources["DataGridColumnHeader_Right"];
			}
			else
			{
				DataGridTextColumn.EditingElementStyle = (Style)Resources["TextBox_Left"];
				DataGridTextColumn.ElementStyle = (Style)Resources["TextBlock_Left"];
			}

			return DataGridTextColumn;
		}

		[return: NotNull]
		private static System.Windows.Controls.TextBlock GetTextBlock(Column Column) {
			if (Column == null) throw new ArgumentNullException(nameof(Column), "a0aafbfb56464d4f9c7339f60fb68e0e");

			// The header text is bound to Column.Header instead of being copied, and the Column
			// itself rides along in Tag for GetColumn.
			var Binding = new System.Windows.Data.Binding(nameof(Column.Header)) {
				Source = Column
			};

			var TextBlock = new System.Windows.Controls.TextBlock();
			TextBlock.Tag = Column;
			TextBlock.SetBinding(System.Windows.Controls.TextBlock.TextProperty, Binding);

			return TextBlock;
		}

		/// <summary>
		/// With Always false a row is added only to an empty table, and only if security allows
		/// inserting. Each new row is built with the control's current Amount. Returns whether a
		/// row was added.
		/// </summary>
		private Boolean InsertRow(Boolean Always)
		{
			if ((Table != null) && (Always || (Table.Shown.Count == 0)) && Table.Security.CanInsert())
			{
				this.Table.Shown.Add(new Row(this.Table, this.Amount));
				return true;
			}

			return false;
		}

		/// <summary>
		/// Runs in two phases. First it writes the old table's pending deletions and upserts; then,
		/// unless a failed save of the same item stops it, it drops that table and builds one for
		/// Item. Returns false when any procedure failed.
		/// </summary>
		private Boolean Load(Guid Item)
		{
			Boolean Saved = true;
			DataGrid_Main.EnableRowVirtualization =
			DataGrid_Main.EnableColumnVirtualization = false;		//  Без этого не работают стили столбцов.

			// The old table's handlers are detached before the write, so its rows cannot trigger
			// refreshes while it is being saved or replaced.
			if (this.Table != null) {
				this.Table.CellChanged -= new EventHandler(this.Table_CellChanged);
				this.Table.Shown.CollectionChanged -= new NotifyCollectionChangedEventHandler(this.ObservableCollection_CollectionChanged);

				// The "Kontering" list profile supplies the names of the delete and upsert
				// procedures used below.
				var ListProfile = Session.ListProfiles.Item("Kontering");

				//  Выполнить операции для строк, помеченных для удаления (при первоначальной загрузке значения выполняться не будут, поскольку скрытые строки загружаются из ИС).
				foreach (Row Row in this.Table.Hidden) {
					//  Не передаём добавленные и удалённые строки, так как те и другие - не из ИС.
					if (!Row.Added) {
						// A failed delete clears Saved and the loop goes on with the remaining
						// rows. On success, the history text lists visible non-empty cells as
						// Header: "Value", joined by ", " plus a newline and ending with a period.
						// For example, Account 4010 and Amount 100.00 become two such entries.
						if (TryExecute(ListProfile.DeleteProc, Row)) {
							StringBuilder Record = new StringBuilder();
							foreach (Cell Cell in Row.Cells.Values) {
								if (Cell.Column.Visible && (Cell.Value.Length > 0)) {
									if (Record.Length > 0) Record.AppendLine(", ");
									Record.AppendFormat(CultureInfo.CurrentCulture, "{0}: \"{1}\"", Cell.Column.Header, Cell.Value);
								}
							}
							if (Record.Length > 0) Record.Append(".");
							Session.Flow.AddHistoryEvent(Table.Item, HistoryEvent.AccountingRemoved, Record.ToString());
						}
						else Saved = false;
					}
				}

				//  Выполнить операции для строк, у которых имеются неизвестные или изменённые значения (при первоначальной загрузке эти данные добавятся программным способом).
				foreach (Row Row in this.Table.Shown) {
					// Added rows log every visible, valid, non-empty cell. Changed rows log only
					// changed cells, as Header: "old" → "new". Invalid cells are left out of the
					// history text, but the upsert still receives the whole row.
					if (Row.Added || Row.AnyChangesToBeSaved) {
						if (TryExecute(ListProfile.UpSertProc, Row)) {
							var Record = new StringBuilder();
							foreach (var Cell in Row.Cells.Values) {
								if (Cell.Column.Visible && !Cell.Invalid) {
									if (Row.Added) {
										if (Cell.Value.Length > 0) {
											if (Record.Length > 0) Record.AppendLine(", ");
											Record.AppendFormat(CultureInfo.CurrentCulture, "{0}: \"{1}\"", Cell.Column.Header, Cell.Value);
										}
									}
									else {
										if (Cell.Changed) {
											if (Record.Length > 0) Record.AppendLine(", ");
											Record.AppendFormat(CultureInfo.CurrentCulture, "{0}: \"{1}\" → \"{2}\"", Cell.Column.Header, Cell.Previous, Cell.Value);
										}
									}
								}
							}
							if (Record.Length > 0) Record.Append(".");
							Session.Flow.AddHistoryEvent(Table.Item, Row.Added ? HistoryEvent.AccountingAdded : HistoryEvent.AccountingChanged, Record.ToString());
						}
						else Saved = false;
					}
				}

				// A failed save of the invoice shown (TrySave) keeps its table with the unsaved rows
				// for the user to correct; the failure has been shown and is returned.
				if (!Saved && Item == this.Table.Item) {
					// Returning early skips the rebuild that normally subscribes the handlers, so
					// the ones detached above are reattached to the kept table.
					this.Table.CellChanged += new EventHandler(this.Table_CellChanged);
					this.Table.Shown.CollectionChanged += new NotifyCollectionChangedEventHandler(this.ObservableCollection_CollectionChanged);
					return false;
				}

				// Status is whatever RefreshInformation last computed for this table. The session
				// is updated before the event is raised.
				Session.Accounting.SetAccountingStatus(this.Table.Item, this.Status);
				this.OnAccountingStatusChanged(new AccountingStatusChangedEventArgs(this.Table.Item, this.Status));
			}

			// Loading another invoice drops the old table even when its save failed (shown to the
			// user); its unsaved rows are not kept.
			this.Table = null;

			// The grid is hidden and emptied before rebuilding. It stays hidden when Item is empty
			// or the new table's security denies viewing.
			this.Grid_Main.Visibility = Visibility.Hidden;
			this.DataGrid_Main.ItemsSource = null;
			this.DataGrid_Main.Columns.Clear();

			// Guid.Empty leaves the control with no table and nothing shown.
			if (Item != Guid.Empty) {
				// Security is built from Mode at load time. Mode has no change callback, so
				// setting Mode takes effect only on the next Load.
				this.Table = new Table(Item, new Security(this.Mode));
				// AutoAccountViews is a comma list compared as whole entries. For example, "Inbox,
				// Review" becomes ",INBOX,REVIEW,", which matches view "review" but not view
				// "view". The row is added before handlers are attached, and the
				// RefreshInformation call below covers it.
				if (Table.Shown.Count < 1) {
					TreeMenuItem Selected = Session.Invoices.CurrentTreeItem;
					if (Selected != null && ("," + Session.Configuration.GetKeyValue("AutoAccountViews") + ",").Replace(" ","").ToUpperInvariant().Contains("," + Selected.ViewName.ToUpperInvariant() + ","))
					{
						this.InsertRow(false);
					}
				}

				// Create DataGrid columns
				foreach (var _Column in this.Table.Columns) {
					// Columns that are not visible get no grid column but keep their cells, so
					// stored procedures can still read them.
					if (_Column.Visible) {
						this.DataGrid_Main.Columns.Add(Grid.GetDataGridTextColumn(_Column, this.Resources));
					}
				}

				// Without a complete saved layout, display indexes follow the order in which the
				// columns were added.
				if (!this.ApplyLayout()) {
					int DisplayIndex = 0;
					foreach (DataGridColumn DataGridColumn in this.DataGrid_Main.Columns) {
						DataGridColumn.DisplayIndex = DisplayIndex++;
					}
				}

				// Protected mode makes the whole grid read-only, on top of the per-column
				// IsReadOnly flags.
				this.DataGrid_Main.IsReadOnly = (this.Table.Security.Mode == Mode.Protected);
				// The factory reads Amount when it is called, so rows added through the grid start
				// with the amount current at that moment.
				this.DataGrid_Main.ItemsSource = new Wrapper<Row>(this.Table.Shown, () => new Row(this.Table, this.Amount), this.Table.Security);

				// Handlers are attached after the build, so setting up the columns and the
				// auto-row causes no refresh; the refresh is then run explicitly.
				this.Table.CellChanged += new EventHandler(this.Table_CellChanged);
				this.Table.Shown.CollectionChanged += new NotifyCollectionChangedEventHandler(this.ObservableCollection_CollectionChanged);

				this.RefreshInformation();
				this.SelectFirstWritableCell(false);

				if (Table.Security.CanView()) this.Grid_Main.Visibility = Visibility.Visible;
			}

			// True when everything was written, and also when there was no previous table to
			// flush.
			return Saved;
		}

		///  <summary>
		///  Raises the <see cref="AccountingStatusChanged"/> event.
		///  </summary>
		protected void OnAccountingStatusChanged(AccountingStatusChangedEventArgs Argument) {
			if (Argument == null) throw new ArgumentNullException(nameof(Argument), "aa7a65f036183c43ac249de5ba056710");

			this.AccountingStatusChanged?.Invoke(this, Argument);
		}

		/// <summary>
		/// Does nothing without a table. The labels are re-translated on every call, so they follow
		/// language changes on the next refresh.
		/// </summary>
		private void RefreshInformation() {
			if (this.Table != null) {
				var AccountingAmount = GetAccountingAmount(this.Table);
				var DocumentAmount = this.Amount;

				this.TextBlock_AccountingAmount.Text = Session.Translate.GetText("ACCOUNTED") + ": " + AccountingAmount.ToString("N", CultureInfo.CurrentCulture);
				this.TextBlock_DocumentAmount.Text = Session.Translate.GetText("AMOUNT") + ": " + DocumentAmount.ToString("N", CultureInfo.CurrentCulture);

				// The difference shown is document minus coded. Amount 100 coded as 120 shows
				// "-20.00" with Red and status TooLittle. Coded as 80 it shows "20.00" with Yellow and
				// status TooMuch. Equal totals give Green, Equals and no text.
				if (AccountingAmount > DocumentAmount) {
					Status = ItemAccountingStatus.TooLittle;
					this.Image_ResultAmount.Source = Images.Red;
					this.TextBlock_ResultAmount.Text = (DocumentAmount - AccountingAmount).ToString("N", CultureInfo.CurrentCulture);
				}
				else if (AccountingAmount < DocumentAmount) {
					Status = ItemAccountingStatus.TooMuch;
					this.Image_ResultAmount.Source = Images.Yellow;
					this.TextBlock_ResultAmount.Text = (DocumentAmount - AccountingAmount).ToString("N", CultureInfo.CurrentCulture);
				}
				else {
					Status = ItemAccountingStatus.Equals;
					this.Image_ResultAmount.Source = Images.Green;
					this.TextBlock_ResultAmount.Text = "";
				}
			}
		}

		/// <summary>
		/// Scans rows in Shown order and visible columns by display index, and makes the first
		/// writable cell the only selected cell and the current cell. If no cell is writable, the
		/// selection is left unchanged. With Focus set, the edit sequence commits any pending edit,
		/// opens the new cell and cancels at once, leaving no edit in progress.
		/// </summary>
		public void SelectFirstWritableCell(Boolean Focus)
		{
			if (Table != null && this.Table.Shown.Count > 0)
			{
				foreach (Row Row in this.Table.Shown)
				{
					foreach (DataGridColumn DataGridColumn in DataGrid_Main.Columns.Cast<DataGridColumn>().Where(Value => Value.Visibility == Visibility.Visible).OrderBy(Value => Value.DisplayIndex))
					{
						if (Row.Cells[Grid.GetColumn(DataGridColumn).Name].Writable)
						{
							var DataGridCellInfo = new DataGridCellInfo(Row, DataGridColumn);
							this.DataGrid_Main.SelectedCells.Clear();
							this.DataGrid_Main.SelectedCells.Add(DataGridCellInfo);
							this.DataGrid_Main.CurrentCell = DataGridCellInfo;

							if (Focus)
							{
								DataGrid_Main.CommitEdit();
								DataGrid_Main.BeginEdit();
								DataGrid_Main.CancelEdit();
							}

							return;
						}
					}
				}
			}
		}

		/// <summary>
		/// Builds one SqlParameter per parameter the session lists for the procedure, taking each
		/// value from the row cell of the mapped column name. Success chains from
		/// "p_Accounting_Add" to "p_Accounting_Add_UserDefined" with the same row, and the chained
		/// result is returned.
		/// </summary>
		private static Boolean TryExecute(String Procedure, Row Row) {
			if (Procedure == null) throw new ArgumentNullException(nameof(Procedure), "032f48af688ee34cb7056a14fac2c5a3");
			if (Row == null) throw new ArgumentNullException(nameof(Row), "70f067789c05364b875fae6935292a2a");

			var Parameters = new List<SqlParameter>();

			foreach (ProcParameter ProcParameter in Session.Invoices.GetProcParameters(Procedure)) {
				Cell Cell = Row.Cells[ProcParameter.ColumnName];
				SqlParameter SqlParameter = new SqlParameter();

				SqlParameter.DbType = ProcParameter.DataType;
				SqlParameter.ParameterName = ProcParameter.ParameterName;
				SqlParameter.Value = Cell.Raw;

				Parameters.Add(SqlParameter);
			}

			DataSet DataSet = Session.Invoices.ExecuteSp(Procedure, Parameters.ToArray());
			// A null result or a DataSet named "EMPTY" counts as failure. The message lists the
			// procedure and every parameter with its DbType, value and CLR type, with "Nothing"
			// for a null value.
			if (DataSet == null || DataSet.DataSetName == "EMPTY") {
				//  Построим детальное сообщение о выполнении.
				StringBuilder Message = new StringBuilder();

				//  Выдадим общее сообщение.
				Message.AppendLine(Session.Translate.GetText("ACCOUNTING_NOT_SAVED"));
				Message.AppendLine();

				//  Выдадим тело процедуры.
				Message.Append(Session.Translate.GetText("PROCEDURE"));
				Message.AppendLine(":");
				Message.Append("  \"");
				Message.Append(Procedure);
				Message.AppendLine("\"");
				Message.AppendLine();

				//  Выдадим параметры процедуры и их типы.
				Message.Append(Session.Translate.GetText("PARAMETERS"));
				Message.AppendLine(":");
				foreach (SqlParameter SqlParameter in Parameters) {
					Message.Append("  \"");
					Message.Append(SqlParameter.ParameterName);
					Message.Append("\" (");
					Message.Append(SqlParameter.DbType.ToString());
					Message.Append(") = \"");
					Message.Append(SqlParameter.Value?.ToString() ?? "");
					Message.Append("\" (");
					Message.Append(SqlParameter.Value?.GetType().ToString() ?? "Nothing");
					Message.AppendLine(")");
				}

				MessageBox.Show(Message.ToString(), Session.Configuration.SystemName, MessageBoxButton.OK, MessageBoxImage.Hand);
				return false;
			}
			else if (Procedure == "p_Accounting_Add") {
				return TryExecute("p_Accounting_Add_UserDefined", Row);
			}

			return true;
		}

		/// <summary>
		/// Walks rows from last to first and visible columns from the highest display index down.
		/// If the last row's writable columns sit at indexes 0 and 1 and index 2 is read-only, the
		/// cell at 1 is returned; a last row with no writable cell moves the search to earlier
		/// rows.
		/// </summary>
		private Boolean TryGetLastWritableCell(out Cell Result) {
			foreach (Row Row in Enumerable.Reverse(Table.Shown)) {
				foreach (DataGridColumn DataGridColumn in DataGrid_Main.Columns.Cast<DataGridColumn>().Where(Value => Value.Visibility == Visibility.Visible).OrderByDescending(Value => Value.DisplayIndex)) {
					var Cell = Row.Cells[Grid.GetColumn(DataGridColumn).Name];
					if (Cell.Writable) {
						Result = Cell;
						return true;
					}
				}
			}

			Result = null;
			return false;
		}

		/// <summary>
		/// Tracks the row before the target while walking Shown. For the first row Result stays
		/// null and false is returned. A row not in Shown also returns false, with Result left as
		/// the last row.
		/// </summary>
		private Boolean TryGetPreviousRow(Row Row, out Row Result)
		{
			if (Row == null) throw new ArgumentNullException(nameof(Row), "179213b2ee5d92469803885d1222a0aa");

			Result = null;

			foreach (Row _Row in this.Table.Shown)
			{
				if (_Row == Row) return (Result != null);
				Result = _Row;
			}

			return false;
		}

		/// <summary>
		/// Collects the invalid cells first; when errors exist and Silent is false, it shows them
		/// once each and returns false. With Silent set, errors are neither shown nor blocking, and
		/// the reload still runs. Without a table it returns true.
		/// </summary>
		[return: NotNull]
		public Boolean TrySave(Boolean Silent)
		{
			if (this.Table != null)
			{
				var ErrorMessages = new HashSet<String>();
				StringBuilder ErrorMessage = new StringBuilder();

				foreach (Row Row in this.Table.Shown)
				{
					foreach (Cell Cell in Row.Cells.Values)
					{
						if (Cell.Invalid)
						{
							// Identical value and column pairs produce identical text, so the set
							// keeps each message only once.
							var ErrorMessage2 = String.Format(CultureInfo.CurrentCulture, Session.Translate.GetText("ACCOUNTING_VALUE_NOT_ALLOWED_IN_COLUMN"), Cell.Value, Cell.Column.Header);
							if (ErrorMessages.Add(ErrorMessage2))
							{
								if (ErrorMessage.Length > 0) ErrorMessage.AppendLine();
								ErrorMessage.Append(ErrorMessage2);
							}
						}
					}
				}

				if (ErrorMessage.Length > 0 && !Silent)
				{
					MessageBox.Show(Session.Translate.GetText("ACCOUNTING_INVALID") + Environment.NewLine + Environment.NewLine + ErrorMessage.ToString(), Session.Configuration.SystemName, MessageBoxButton.OK, MessageBoxImage.Error);
					return false;
				}

				// Reloading the same item is what writes the changes; a failed write keeps them. See Load.
				return this.Load(this.Table.Item);
			}

			return true;
		}

		private void DataGrid_Main_LostFocus(object sender, RoutedEventArgs e)
		{
		}

		/// <summary>
		/// Col ends as the width of the last column in collection order whose actual width is not
		/// exactly 20. For widths [80, 20] that is 80, giving true; for [20, 0] it is 0, and for
		/// all 20 it stays 0, both giving false.
		/// </summary>
		bool ValidateColWidth()
		{
			double Col = 0;
			foreach (DataGridColumn DataGridColumn in DataGrid_Main.Columns) {
				if (!(DataGridColumn.ActualWidth == 20)) Col = DataGridColumn.ActualWidth;
			}
			if (Col == 0) return false; 
			return true;
		}

		/// <summary>
		/// Runs on every layout pass. While the session's current row is this Item, it records each
		/// column's width, visibility and display index under the same "Accounting_" key that
		/// ApplyLayout reads. MenuItem_Click writes the recorded properties to disk.
		/// </summary>
		private void DataGrid_Main_LayoutUpdated(object sender, EventArgs e)
		{
			TreeMenuItem Selected = Session.Invoices.CurrentTreeItem;
			if (Selected != null)
			{
				Debug.Print("CurItemId: " + Session.Invoices.CurrentRowId.ToString());
				Debug.Print("ItemId: " + Item.ToString());
				Debug.Print("Grid: " + DataGrid_Main.Parent.ToString());
				if (Session.Invoices.CurrentRowId == Item)
				{
					if (ValidateColWidth())
					{
						foreach (DataGridColumn DataGridColumn in DataGrid_Main.Columns)
						{
							Debug.Print("LayoutUpdated: " + DateTime.Now.ToString() + " / " + Item.ToString() + " / TreeMenuItem.ID: " + Selected.Id.ToString() + " / ColumnName: " + Grid.GetColumn(DataGridColumn).Name + " / Width: " + DataGridColumn.ActualWidth.ToString());
							// The cast drops the fraction, so an actual width of 123.7 is stored
							// as 123.
							Session.EditColumnProperties.SetProperty(Selected.Id, "Accounting_" + Grid.GetColumn(DataGridColumn).Name, (Int32)DataGridColumn.ActualWidth, DataGridColumn.Visibility == Visibility.Visible, DataGridColumn.DisplayIndex);
						}
					}
				}
				else {
					// Once another row is current and this control has an item, it stops recording
					// layouts for good by detaching this handler.
					if (Item != Guid.Empty) DataGrid_Main.LayoutUpdated -= DataGrid_Main_LayoutUpdated;
				}
			}
		}

		/// <summary>
		/// A press on a row header selects that row and focuses the grid. A press on its image or
		/// border can also open the attach dialog or the attached file, or delete the row.
		/// </summary>
		private void DataGridRowHeader_PreviewMouseDown(object sender, MouseButtonEventArgs e)
		{
			if (e.Source == null) return;
			// The exact type comparison means elements derived from DataGridRowHeader are ignored.
			if (e.Source.GetType() != typeof(DataGridRowHeader)) return;
			DataGridRowHeader header = (DataGridRowHeader)e.Source;

			DataGridRow row = null;
			if (header.TemplatedParent.GetType() == typeof(DataGridRow))
			{
				row = (DataGridRow)header.TemplatedParent;
			}

			if (row != null)
			{
				DataGrid_Main.SelectedItems.Clear();
				DataGrid_Main.Focus();
				DataGrid_Main.SelectedItem = row;
				DataGrid_Main.SelectedIndex = row.GetIndex();
				DataGrid_Main.Focus();
			}

			if ((e.OriginalSource.GetType() == typeof(Image)) || 
				(e.OriginalSource.GetType() == typeof(Border)))
			{
				if (header.DataContext.GetType() != typeof(Row)) return;
				Row dataRow = (Row)header.DataContext;

				Image rowHeadImage = null;

				// Find image in a sourse
				if (e.OriginalSource.GetType() == typeof(Image))
				{
					rowHeadImage = (Image)e.OriginalSource;
				}
				else
				{
					rowHeadImage = Grid.FindChild<Image>((Border)e.OriginalSource, "RowHeadImage");
					if (rowHeadImage == null) 
						rowHeadImage = Grid.FindChild<Image>((Border)e.OriginalSource, "RowDeleteImage");
				}

				// Attach  Document line
					if (rowHeadImage != null && rowHeadImage.Name.ToLower() == "rowheadimage")
				{
					// Both ids are parsed from cell text; the Guid constructor throws when the
					// text is not a GUID.
					var cellId = dataRow.Cells["id"];
					var id = new Guid(cellId.Value);
					var cellItemId = dataRow.Cells["itemid"];
					var itemId = new Guid(cellItemId.Value);
					// Guid.Empty means no file is attached to the line yet. In that case the
					// dialog is shown, the lookup is repeated, and the header image and the
					// session event change only if a file now exists.
					Guid fileId = GetLineFile(itemId, id);

					if (fileId == Guid.Empty)
					{
						SyveZa.BatchFlow4.Controls.AttachFileDialog attachDlg = 
							new SyveZa.BatchFlow4.Controls.AttachFileDialog();
						attachDlg.Init(itemId, id);
						attachDlg.ShowDialog();
						fileId = GetLineFile(itemId, id);
						if (fileId != Guid.Empty)
						{
							rowHeadImage.Source = Images.Attachment;
							Session.Invoices.FireAttachmentAdded();
						}

						// Select current row
						if (row != null)
						{
							row.IsSelected = true;
							DataGrid_Main.Focus();
							DataGrid_Main.SelectedItem = row;
						}
					}
					else
					{ 
						// An existing attachment is opened instead of offering the dialog again.
						openFile(fileId);
					}
				}

				// Delete row
				if (rowHeadImage != null && rowHeadImage.Name.ToLower() == "rowdeleteimage")
				{
					// Follows the same rule as ClearCellsOrDeleteRows: the row moves from Shown to
					// Hidden, so the next Load runs the delete procedure for it.
					if (dataRow.Table.Security.CanDelete(dataRow))
					{
						if (this.Table.Shown.Remove(dataRow))
						{
							this.Table.Hidden.Add(dataRow);
						}
					}
				}

			}
		}

		/// <summary>
		/// Searches depth-first through the visual tree. It descends only into children that are
		/// not of the requested type, so a typed child with a different name is neither returned
		/// nor searched inside. An empty name returns the first typed child; null is returned when
		/// nothing matches.
		/// </summary>
		public static childItem FindChild<childItem>(DependencyObject parent, string childName)
			where childItem : DependencyObject
		{
			// Confirm parent is valid. 
			if (parent == null) return null;

			childItem foundChild = null;

			int childrenCount = VisualTreeHelper.GetChildrenCount(parent);
			for (int i = 0; i < childrenCount; i++)
			{
				var child = VisualTreeHelper.GetChild(parent, i);
				// If the child is not of the request child type child
				childItem childType = child as childItem;
				if (childType == null)
				{
					// recursively drill down the tree
					foundChild = FindChild<childItem>(child, childName);

					// If the child is found, break so we do not overwrite the found child. 
					if (foundChild != null) break;
				}
				else if (!string.IsNullOrEmpty(childName))
				{
					var frameworkElement = child as FrameworkElement;
					// If the child's name is set for search
					if (frameworkElement != null && frameworkElement.Name == childName)
					{
						// if the child's name is of the request name
						foundChild = (childItem)child;
						break;
					}
				}
				else
				{
					// child element found.
					foundChild = (childItem)child;
					break;
				}
			}

			return foundChild;
		}

		/// <summary>
		/// Downloads the document and opens its local read-only copy with the shell's default
		/// program; any failure is shown in a message box.
		/// </summary>
		private void openFile(Guid id)
		{
			try
			{
				Document document = new Document(id, ref Session);
				if (document != null)
				{
					document.EnsureDownload();
					Process.Start(document.LocalReadonlyFilePath);
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show("Could not open file():" + ex.Message);
			}
		}

		/// <summary>
		/// Callers treat Guid.Empty as meaning the line has no attached file.
		/// </summary>
		private Guid GetLineFile(Guid itemId, Guid lineId)
		{
			return Session.ApiClient.GetDocumentLineFile(itemId, lineId);
		}

		private void TextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
		}

		/// <summary>
		/// Writes the column properties recorded by DataGrid_Main_LayoutUpdated to disk.
		/// </summary>
		private void MenuItem_Click(object sender, RoutedEventArgs e)
		{
			Session.EditColumnProperties.SaveToDisk();
		}
		#endregion
	}
}
