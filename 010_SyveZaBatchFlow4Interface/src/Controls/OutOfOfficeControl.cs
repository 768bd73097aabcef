/*
 * Shows one grid row per company in which a deputy, either a company user or a flow profile, can
 * be chosen, and turns those rows back into CompanyDeputyInfo records. The caller sets user and
 * DeputyList, then calls initialize, which loads companies from Session.ApiClient, merges them
 * with the given deputies and binds the rows to companiesSource; SetCaptions can then translate
 * the headers and type names. While the grid is in use, the deputy column gets a per-company
 * lookup editor that getUserRepo or getFlowRepo builds on demand and caches in _repItems, which
 * the display-text, editor and cell-change handlers all share. Reading DeputyList converts the
 * bound rows back.
 */
using System.Data;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils.Win;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using Syveza.BFOnline.Library.DTO;
using System.Collections.Generic;
using System.Linq;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using System.Drawing;
using static Syveza.SharedSession;
using SyveZa.BatchFlow4.Interface.DTO;
using SyveZa.BatchFlow4.Controls.Controls;
using DevExpress.XtraEditors;

namespace SyveZa.BatchFlow4.Interface.Controls
{
	public class OutOfOfficeControl : UserControl
	{
		private GridControl gridControl1;
		private GridView gridView1;
		private GridColumn gridCompany;
		private GridColumn gridType;
		private GridColumn gridName;
		private BindingSource companiesSource;
		private RepositoryItemLookUpEdit repositoryItemDeputy;
		private RepositoryItemLookUpEdit repositoryItemCompany;
		private RepositoryItemLookUpEdit repositoryItemLookUpDeputyType;
		private IContainer components = null;

		/// <summary>
		/// Deputies passed in through the DeputyList setter; initialize reads this list to
		/// preselect each company's deputy.
		/// </summary>
		private List<CompanyDeputyInfo> _deputyList = new List<CompanyDeputyInfo>();
		/// <summary>
		/// Id and description pairs for the deputy-type lookup, rebuilt by initialize and
		/// SetCaptions so the texts follow the current translation.
		/// </summary>
		private List<ListInfoClass> _deputyTypes = new List<ListInfoClass>();
		/// <summary>
		/// Cache of deputy lookup editors keyed by company Guid, filled by getUserRepo and
		/// getFlowRepo and cleared for a company when its type changes.
		/// </summary>
		private Hashtable _repItems = new Hashtable();

		/// <summary>
		/// When set, initialize loads only this user's companies; when null, it loads all
		/// companies.
		/// </summary>
		public User user { get; set; }

		[Browsable( false )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public List<CompanyDeputyInfo> DeputyList
		{
			// Built fresh on each read from the bound rows, not from _deputyList, so grid edits
			// are included; before initialize binds a List<OutOfOfficeGridInfo>, the result is
			// empty.
			get
			{
				// Create deputy list from grid info
				List<CompanyDeputyInfo> retVal = new List<CompanyDeputyInfo>();
				if (companiesSource.DataSource is List<OutOfOfficeGridInfo> src)
				{
					foreach (var oofInfo in src)
					{
						var deputy = new CompanyDeputyInfo();
						deputy.CompanyId = oofInfo.CompanyId;
						// Exactly one of the two deputy fields carries the id and the other is set
						// to Guid.Empty; any type value other than FlowProfile is treated as a
						// user deputy.
						if (oofInfo.DeputyType == (int) CompanyDeputyInfo.DeputyTypes.FlowProfile)
						{
							deputy.DeputyFlow = oofInfo.DeputyId;
							deputy.DeputyUser = Guid.Empty;
						}
						else
						{
							deputy.DeputyUser = oofInfo.DeputyId;
							deputy.DeputyFlow = Guid.Empty;
						}

						retVal.Add( deputy );
					}
				}

				return retVal;
			}
			// The stored list is only read by the next initialize call, so it must be set before
			// initialize for its deputies to show in the grid.
			set { _deputyList = value; }
		}

		public OutOfOfficeControl() 
		{
			InitializeComponent();
			// Needs the child controls to exist, so it runs after InitializeComponent.
			setButtons();
		}

		public void SetCaptions()
		{
			// Columns are looked up by field name, so this relies on the CompanyId, DeputyType and
			// DeputyId columns created in InitializeComponent.
			gridView1.Columns["CompanyId"].Caption = Session.Translate.GetText( "COMPANY_NAME" );
			gridView1.Columns["DeputyType"].Caption = Session.Translate.GetText( "DEPUTY_TYPE" );
			gridView1.Columns["DeputyId"].Caption = Session.Translate.GetText( "DEPUTY_NAME" );

			_deputyTypes.Clear();
			_deputyTypes.Add( new ListInfoClass( (int) CompanyDeputyInfo.DeputyTypes.CompanyUser, Session.Translate.GetText( "DEPUTY_TYPE_USER" ) ) );
			_deputyTypes.Add( new ListInfoClass( (int) CompanyDeputyInfo.DeputyTypes.FlowProfile, Session.Translate.GetText( "DEPUTY_TYPE_FLOW" ) ) );
			repositoryItemLookUpDeputyType.DataSource = _deputyTypes;

			// Makes the type column redraw with the newly translated descriptions.
			gridView1.RefreshData();
		}

		// Apply flat look to all buttons of this control
		private void setButtons()
		{
			foreach (var button in Controls.OfType<SimpleButton>())
			{
				button.LookAndFeel.SetStyle( LookAndFeelStyle.UltraFlat, false, false );
				button.StyleController = null;
				button.ShowFocusRectangle = DefaultBoolean.False;
			}
		}

		// Initialize list of companies and edit controls
		public void initialize()
		{
			var t1 = DateTime.Now;

			_deputyTypes.Clear();
			_deputyTypes.Add( new ListInfoClass( (int) CompanyDeputyInfo.DeputyTypes.CompanyUser, Session.Translate.GetText( "DEPUTY_TYPE_USER" ) ) );
			_deputyTypes.Add( new ListInfoClass( (int) CompanyDeputyInfo.DeputyTypes.FlowProfile, Session.Translate.GetText( "DEPUTY_TYPE_FLOW" ) ) );
			// The cell stores the type's numeric Id and shows Description; PopulateColumns creates
			// both lookup columns and the Id column is then hidden so only the text appears in the
			// popup.
			repositoryItemLookUpDeputyType.ValueMember = "Id";
			repositoryItemLookUpDeputyType.DisplayMember = "Description";
			repositoryItemLookUpDeputyType.DataSource = _deputyTypes;
			repositoryItemLookUpDeputyType.TextEditStyle = TextEditStyles.HideTextEditor;
			repositoryItemLookUpDeputyType.ShowFooter = false;
			repositoryItemLookUpDeputyType.ShowHeader = false;
			repositoryItemLookUpDeputyType.PopulateColumns();
			repositoryItemLookUpDeputyType.Columns["Id"].Visible = false;
			repositoryItemLookUpDeputyType.PopupWidthMode = PopupWidthMode.ContentWidth;
			repositoryItemLookUpDeputyType.BestFitMode = BestFitMode.BestFitResizePopup;
			repositoryItemLookUpDeputyType.UseDropDownRowsAsMaxCount = true;
			repositoryItemLookUpDeputyType.AutoHeight = true;

			// These override the designer's UseTabKey = false, so Enter and Tab move across cells.
			gridView1.OptionsNavigation.EnterMoveNextColumn = true;
			gridView1.OptionsNavigation.UseTabKey = true;

			// Get list of companies. This can be all companies or limited only to current user's accounts
			List<CustomerInfo> companies;
			companies = user != null ? Session.ApiClient.GetUserCompanies( user.Id ) : Session.ApiClient.GetCompanies();

			var companyInfo = new List<ListInfo>();
			foreach (var c in companies)
			{
				var li = new ListInfo()
				{
					Id = c.Id,
					Name = c.DisplayName
				};
				companyInfo.Add( li );
			}

			// Set company repository data source
			repositoryItemCompany.ValueMember = "Id";
			repositoryItemCompany.DisplayMember = "Name";
			repositoryItemCompany.DataSource = companyInfo;
			repositoryItemCompany.PopulateColumns();
			// Hides the Guid column so the read-only company cell and its popup show only the
			// display name.
			repositoryItemCompany.Columns["Id"].Visible = false;

			// Now we need to create deputy list: combine deputies from main program's list and
			// companies list above.
			if (_deputyList == null) _deputyList = new List<CompanyDeputyInfo>();

			// Now build list of out of office controls grid info
			var grid = new List<OutOfOfficeGridInfo>();
			// One row per company in the order the API returned them; a deputy whose CompanyId
			// matches no company is dropped, and for duplicates only the first match is used.
			// Example: a deputy with DeputyFlow set yields FlowProfile plus that flow id, while a
			// company with no deputy yields CompanyUser with Guid.Empty.
			foreach (var customer in companies)
			{
				var deputy = _deputyList.FirstOrDefault( c => c.CompanyId == customer.Id );

				if (deputy == null)
				{
					deputy =  new CompanyDeputyInfo();
					deputy.CompanyId = customer.Id;
				}

				var deputyInfo = new OutOfOfficeGridInfo();
				deputyInfo.CompanyId = deputy.CompanyId;
				// A set flow id takes precedence, so if both ids are set the row becomes a flow
				// profile.
				if (deputy.DeputyFlow != Guid.Empty)
				{
					deputyInfo.DeputyType = (int) CompanyDeputyInfo.DeputyTypes.FlowProfile;
					deputyInfo.DeputyId = deputy.DeputyFlow;
				} else
				{
					deputyInfo.DeputyType = (int) CompanyDeputyInfo.DeputyTypes.CompanyUser;
					deputyInfo.DeputyId = deputy.DeputyUser;
				}

				grid.Add( deputyInfo );
			}
			// Assigning the list rebinds the grid; the DeputyList getter reads this same data
			// source back.
			companiesSource.DataSource = grid;
		}

		private void companiesSource_CurrentChanged( object sender, EventArgs e )
		{
		}

		private void gridView1_ShownEditor( object sender, EventArgs e )
		{
		}

		private void gridView1_ShowingEditor( object sender, CancelEventArgs e )
		{
		}

		// Show additional display text in out of office grid lookup editors to include user's company
		// name for proper user's identification
		private void gridView1_CustomColumnDisplayText( object sender, CustomColumnDisplayTextEventArgs e )
		{
			var focusedColumn = e.Column.FieldName;
			var companyId = Guid.Empty;
			var deputyType = 0;

			// If we're editing type column, get it's value from active control
			var gridView = (GridView) sender;
			// Only the deputy column needs this: its raw value is a Guid whose name depends on the
			// row's company and type, so that company's lookup editor turns it into text.
			if (e.Column.FieldName.ToLower() == "deputyid")
			{
				// A missing company value leaves companyId as Guid.Empty.
				if (gridView.GetRowCellValue( e.ListSourceRowIndex, gridView.Columns["CompanyId"] ) != null)
					companyId = new Guid( gridView.GetRowCellValue( e.ListSourceRowIndex, gridView.Columns["CompanyId"] )
						.ToString() );
				var ed = gridView.ActiveEditor;
				// While the type editor is open in the focused column, its uncommitted value
				// decides which list the name is resolved against.
				if (gridView.FocusedColumn.FieldName.ToLower() == "deputytype" && ed != null)
				{
					deputyType = Convert.ToInt32( ed.EditValue );
				} else
				{
					if (gridView.GetRowCellValue( e.ListSourceRowIndex, gridView.Columns["DeputyType"] ) != null)
						deputyType = Convert.ToInt32( gridView.GetRowCellValue( e.ListSourceRowIndex,
							gridView.Columns["DeputyType"] ) );
				}

				// _repItems is keyed by company only, so a cached item is used whatever type the
				// row now has. The entry is removed when a type change is committed so that
				// it is rebuilt.
				if (_repItems.ContainsKey( companyId ))
				{

					var rep = _repItems[companyId] as RepositoryItemCustomGridLookUpEdit;
					// GetDisplayText maps the Guid to the Name of the matching entry.
					e.DisplayText = rep.GetDisplayText( e.Value );
				}
				else
				{
					// On a cache miss, building the editor also stores it in _repItems, so later
					// rows of the same company reuse it; any type other than CompanyUser takes the
					// flow branch.
					RepositoryItemCustomGridLookUpEdit rep;
					if (deputyType == (int) CompanyDeputyInfo.DeputyTypes.CompanyUser)
					{
						rep = getUserRepo( companyId );
					} else
						rep = getFlowRepo( companyId );

					if (rep != null)
					{
						e.DisplayText = rep.GetDisplayText( e.Value );
					}
				}
			}
		}

		// Get user's company employee repository
		private RepositoryItemCustomGridLookUpEdit getUserRepo( Guid companyId )
		{
			// Fetches the company's users once per company; only enabled, non-service users are
			// offered, named by their UserInfo name or, when UserInfo is null, by their login.
			if (!_repItems.ContainsKey( companyId ))
			{
				var users = Session.ApiClient.GetCompanyUsers( companyId );
				var userInfo = new List<ListInfo>();
				foreach (var u in users.Where( x => x.Enabled && !x.ServiceUser ).ToList())
				{
					var li = new ListInfo()
					{
						Id = u.Id,
						Name = u.UserInfo != null ? u.UserInfo.Name : u.UserLogin
					};
					userInfo.Add( li );
				}

				// AllowNullInput with an empty NullText lets the cell be cleared back to no
				// deputy; search matches the start of a name and ignores case.
				var rep = new RepositoryItemCustomGridLookUpEdit();
				rep.BestFitMode = BestFitMode.None;
				rep.AutoHeight = true;
				rep.AllowNullInput = DefaultBoolean.True;
				rep.NullText = "";
				rep.DisplayMember = "Name";
				rep.ValueMember = "Id";
				rep.TextEditStyle = TextEditStyles.Standard;
				rep.SearchMode = GridLookUpSearchMode.StartsWithIgnoreCase;
				rep.ShowFooter = false;
				rep.View.OptionsView.ShowColumnHeaders = false;
				rep.DataSource = userInfo;
				// PopulateViewColumns creates Id and Name columns from ListInfo; hiding Id leaves
				// a single name column in the popup.
				rep.PopulateViewColumns();
				rep.View.Columns["Id"].Visible = false;
				rep.View.OptionsView.ShowIndicator = false;
				rep.View.OptionsView.ShowHorizontalLines = DefaultBoolean.False;
				// Sizes the popup to its rows; gridView1_CellValueChanging detaches this handler
				// when the item leaves the cache.
				rep.Popup += RepositoryItemGridLookUpEdit_Popup;
				if (!_repItems.ContainsKey( companyId )) _repItems.Add( companyId, rep );

				return rep;
			}

			return _repItems[companyId] as RepositoryItemCustomGridLookUpEdit;
		}

		private void RepositoryItemGridLookUpEdit_Popup( object sender, EventArgs e )
		{
			// This is an exact type test, so editors of a derived type are left at their default
			// popup height.
			if (sender.GetType() != typeof( CustomGridLookUpEdit )) return;

			// Get the editor and the grid view that is used as the drop-down control.
			CustomGridLookUpEdit editor = sender as CustomGridLookUpEdit;
			GridView view = editor.Properties.View;
			IPopupControl popupControl = sender as IPopupControl;

			// Get the popup editor form.
			DevExpress.XtraEditors.Popup.PopupGridLookUpEditForm PopupForm
				= popupControl.PopupWindow as DevExpress.XtraEditors.Popup.PopupGridLookUpEditForm;

			// Obtain the drop-down image height.
			GridViewInfo vi = view.GetViewInfo() as GridViewInfo;
			// CalcRealViewHeight measures the rows within a 500 by 500 area, then the close button
			// and 10 pixels are added. Example: rows needing 80 pixels and a 20-pixel button give
			// 110.
			int uiHeight = vi.CalcRealViewHeight( new Rectangle( 0, 0, 500, 500 ), true ) + PopupForm.CloseButton.Height + 10;

			// Configure the height of the drop-down window.
			PopupForm.Height = uiHeight;
		}

		// Get user's company flow profile repository
		private RepositoryItemCustomGridLookUpEdit getFlowRepo( Guid companyId )
		{
			// Same shape as getUserRepo, but it lists every flow of the company by Name with no
			// filter and leaves BestFitMode at its default.
			if (!_repItems.ContainsKey( companyId ))
			{
				var flows = Session.ApiClient.GetCompanyFlows( companyId );
				var flowInfo = new List<ListInfo>();
				foreach (var c in flows)
				{
					var li = new ListInfo()
					{
						Id = c.Id,
						Name = c.Name
					};
					flowInfo.Add( li );
				}

				var rep = new RepositoryItemCustomGridLookUpEdit();
				rep.AutoHeight = true;
				rep.View.OptionsView.ShowColumnHeaders = false;
				rep.AllowNullInput = DefaultBoolean.True;
				rep.NullText = "";
				rep.DisplayMember = "Name";
				rep.ValueMember = "Id";
				rep.TextEditStyle = TextEditStyles.Standard;
				rep.SearchMode = GridLookUpSearchMode.StartsWithIgnoreCase;
				rep.ShowFooter = false;
				rep.DataSource = flowInfo;
				rep.PopulateViewColumns();
				rep.View.Columns["Id"].Visible = false;
				rep.View.OptionsView.ShowIndicator = false;
				rep.View.OptionsView.ShowHorizontalLines = DefaultBoolean.False;
				rep.Popup += RepositoryItemGridLookUpEdit_Popup;
				if (!_repItems.ContainsKey( companyId )) _repItems.Add( companyId, rep );

				return rep;
			}

			return _repItems[companyId] as RepositoryItemCustomGridLookUpEdit;
		}

		// Set up custom grid lookup edits depending on user's company or deputy type
		private void gridView1_CustomRowCellEditForEditing( object sender, CustomRowCellEditEventArgs e )
		{
			// Picks the editor for the deputy cell being opened from the focused row's committed
			// type and company, reusing or building that company's cached item; other columns keep
			// their ColumnEdit.
			var deputyType = 0;
			var companyId = Guid.Empty;

			var gridView = (GridView) sender;
			if (e.Column.FieldName.ToLower() == "deputyid")
			{
				if (gridView.GetRowCellValue( gridView.FocusedRowHandle, gridView.Columns["DeputyType"] ) != null)
					deputyType = Convert.ToInt32( gridView.GetRowCellValue( gridView.FocusedRowHandle,
						gridView.Columns["DeputyType"] ) );
				if (gridView.GetRowCellValue( gridView.FocusedRowHandle, gridView.Columns["CompanyId"] ) != null)
					companyId = new Guid( gridView.GetRowCellValue( gridView.FocusedRowHandle, gridView.Columns["CompanyId"] )
						.ToString() );

				// Depending on selected deputy type
				if (deputyType == (int) CompanyDeputyInfo.DeputyTypes.CompanyUser)
				{
					e.RepositoryItem = getUserRepo( companyId );
				} else
				{
					e.RepositoryItem = getFlowRepo( companyId );
				}
			}
		}

		// Fires when column is changed
		private void gridView1_ColumnChanged( object sender, EventArgs e )
		{
		}

		// Fires when cell is changed - we look there for selected type column and replace repository item in current cell
		// for user id or flow profile id editor
		private void gridView1_CellValueChanging( object sender, CellValueChangedEventArgs e )
		{
			var gridView = (GridView) sender;
			var companyId = Guid.Empty;

			// Test for type column
			if (e.Column.FieldName.ToLower() == "deputytype")
			{
				if (gridView.GetRowCellValue( gridView.FocusedRowHandle, gridView.Columns["CompanyId"] ) != null)
					companyId = new Guid( gridView.GetRowCellValue( gridView.FocusedRowHandle, gridView.Columns["CompanyId"] )
						.ToString() );
				// Dropping the cached editor makes the next display or edit build one for the new
				// type; the Popup handler is detached first so the dropped item no longer holds a
				// reference to this control.
				if (_repItems.ContainsKey( companyId ))
				{
					var re = (RepositoryItemCustomGridLookUpEdit) _repItems[companyId];
					re.Popup -= RepositoryItemGridLookUpEdit_Popup;
					_repItems.Remove( companyId );
				}

				// The old id belongs to the other type's list, so it is reset; this raises
				// CellValueChanged again, but for DeputyId, which this handler ignores.
				gridView.SetRowCellValue( gridView.FocusedRowHandle, gridView.Columns["DeputyId"], Guid.Empty );
			}
		}

		private void gridView1_ValidatingEditor( object sender, BaseContainerValidateEditorEventArgs e )
		{
		}

		private void gridView1_CellValueChanged( object sender, CellValueChangedEventArgs e )
		{
			var gridView = (GridView) sender;
			var companyId = Guid.Empty;
		}

		protected override void Dispose( bool disposing )
		{
			// components owns companiesSource; the grid is a child control and is disposed by
			// base.Dispose.
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Creates the grid with three columns bound to CompanyId, DeputyType and DeputyId and
		/// their lookup editors, sets default captions that SetCaptions later replaces, and wires
		/// the grid events to the handlers above.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			EditorButtonImageOptions editorButtonImageOptions1 = new EditorButtonImageOptions();
			SerializableAppearanceObject serializableAppearanceObject1 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject2 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject3 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject4 = new SerializableAppearanceObject();
			EditorButtonImageOptions editorButtonImageOptions2 = new EditorButtonImageOptions();
			SerializableAppearanceObject serializableAppearanceObject5 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject6 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject7 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject8 = new SerializableAppearanceObject();
			EditorButtonImageOptions editorButtonImageOptions3 = new EditorButtonImageOptions();
			SerializableAppearanceObject serializableAppearanceObject9 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject10 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject11 = new SerializableAppearanceObject();
			SerializableAppearanceObject serializableAppearanceObject12 = new SerializableAppearanceObject();
			this.gridControl1 = new GridControl();
			this.companiesSource = new BindingSource( this.components );
			this.gridView1 = new GridView();
			this.gridCompany = new GridColumn();
			this.repositoryItemCompany = new RepositoryItemLookUpEdit();
			this.gridType = new GridColumn();
			this.repositoryItemLookUpDeputyType = new RepositoryItemLookUpEdit();
			this.gridName = new GridColumn();
			this.repositoryItemDeputy = new RepositoryItemLookUpEdit();
			((ISupportInitialize) (this.gridControl1)).BeginInit();
			((ISupportInitialize) (this.companiesSource)).BeginInit();
			((ISupportInitialize) (this.gridView1)).BeginInit();
			((ISupportInitialize) (this.repositoryItemCompany)).BeginInit();
			((ISupportInitialize) (this.repositoryItemLookUpDeputyType)).BeginInit();
			((ISupportInitialize) (this.repositoryItemDeputy)).BeginInit();
			this.SuspendLayout();
			// 
			// gridControl1
			// 
			this.gridControl1.DataSource = this.companiesSource;
			this.gridControl1.Dock = DockStyle.Fill;
			this.gridControl1.EmbeddedNavigator.Appearance.BorderColor = Color.Transparent;
			this.gridControl1.EmbeddedNavigator.Appearance.Options.UseBorderColor = true;
			this.gridControl1.EmbeddedNavigator.ShowToolTips = false;
			this.gridControl1.Font = new Font( "Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte) (254)) );
			this.gridControl1.Location = new Point( 0, 0 );
			this.gridControl1.MainView = this.gridView1;
			this.gridControl1.Margin = new Padding( 0 );
			this.gridControl1.Name = "gridControl1";
			this.gridControl1.RepositoryItems.AddRange( new RepositoryItem[] {
				this.repositoryItemDeputy,
				this.repositoryItemCompany,
				this.repositoryItemLookUpDeputyType} );
			this.gridControl1.Size = new Size( 736, 201 );
			this.gridControl1.TabIndex = 0;
			this.gridControl1.ViewCollection.AddRange( new BaseView[] {
				this.gridView1} );
			// 
			// companiesSource
			// 
			this.companiesSource.CurrentChanged += new EventHandler( this.companiesSource_CurrentChanged );
			// 
			// gridView1
			// 
			this.gridView1.ActiveFilterEnabled = false;
			this.gridView1.Appearance.FixedLine.BackColor = Color.Silver;
			this.gridView1.Appearance.FixedLine.BackColor2 = Color.Silver;
			this.gridView1.Appearance.FixedLine.ForeColor = Color.White;
			this.gridView1.Appearance.FixedLine.Options.UseBackColor = true;
			this.gridView1.Appearance.FixedLine.Options.UseForeColor = true;
			this.gridView1.Appearance.HeaderPanel.BackColor = Color.FromArgb( 168, 167, 168 );
			this.gridView1.Appearance.HeaderPanel.BorderColor = Color.FromArgb( 168, 167, 168 );
			this.gridView1.Appearance.HeaderPanel.ForeColor = Color.White;
			this.gridView1.Appearance.HeaderPanel.Options.UseBackColor = true;
			this.gridView1.Appearance.HeaderPanel.Options.UseBorderColor = true;
			this.gridView1.Appearance.HeaderPanel.Options.UseForeColor = true;
			this.gridView1.Appearance.Row.BorderColor = Color.FromArgb( 168, 167, 168 );
			this.gridView1.Appearance.Row.Options.UseBorderColor = true;
			this.gridView1.Columns.AddRange( new GridColumn[] {
				this.gridCompany,
				this.gridType,
				this.gridName} );
			this.gridView1.GridControl = this.gridControl1;
			this.gridView1.Name = "gridView1";
			this.gridView1.OptionsBehavior.AutoUpdateTotalSummary = false;
			this.gridView1.OptionsBehavior.KeepGroupExpandedOnSorting = false;
			this.gridView1.OptionsBehavior.SmartVertScrollBar = false;
			this.gridView1.OptionsCustomization.AllowColumnMoving = false;
			this.gridView1.OptionsCustomization.AllowColumnResizing = false;
			this.gridView1.OptionsCustomization.AllowFilter = false;
			this.gridView1.OptionsCustomization.AllowGroup = false;
			this.gridView1.OptionsCustomization.AllowSort = false;
			this.gridView1.OptionsDetail.AllowZoomDetail = false;
			this.gridView1.OptionsDetail.EnableMasterViewMode = false;
			this.gridView1.OptionsDetail.ShowDetailTabs = false;
			this.gridView1.OptionsDetail.SmartDetailExpand = false;
			this.gridView1.OptionsFilter.AllowColumnMRUFilterList = false;
			this.gridView1.OptionsHint.ShowCellHints = false;
			this.gridView1.OptionsHint.ShowColumnHeaderHints = false;
			this.gridView1.OptionsHint.ShowFooterHints = false;
			this.gridView1.OptionsMenu.EnableColumnMenu = false;
			this.gridView1.OptionsMenu.EnableFooterMenu = false;
			this.gridView1.OptionsMenu.EnableGroupPanelMenu = false;
			this.gridView1.OptionsNavigation.AutoMoveRowFocus = false;
			this.gridView1.OptionsNavigation.UseOfficePageNavigation = false;
			this.gridView1.OptionsNavigation.UseTabKey = false;
			this.gridView1.OptionsPrint.ExpandAllGroups = false;
			this.gridView1.OptionsPrint.PrintFooter = false;
			this.gridView1.OptionsPrint.PrintGroupFooter = false;
			this.gridView1.OptionsPrint.PrintHorzLines = false;
			this.gridView1.OptionsPrint.UsePrintStyles = false;
			this.gridView1.OptionsSelection.EnableAppearanceFocusedCell = false;
			this.gridView1.OptionsSelection.EnableAppearanceFocusedRow = false;
			this.gridView1.OptionsSelection.UseIndicatorForSelection = false;
			this.gridView1.OptionsView.ShowDetailButtons = false;
			this.gridView1.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
			this.gridView1.OptionsView.ShowGroupPanel = false;
			this.gridView1.OptionsView.ShowIndicator = false;
			this.gridView1.PaintStyleName = "Web";
			this.gridView1.CustomRowCellEditForEditing += new CustomRowCellEditEventHandler( this.gridView1_CustomRowCellEditForEditing );
			this.gridView1.ShowingEditor += new CancelEventHandler( this.gridView1_ShowingEditor );
			this.gridView1.ShownEditor += new EventHandler( this.gridView1_ShownEditor );
			this.gridView1.ColumnChanged += new EventHandler( this.gridView1_ColumnChanged );
			this.gridView1.CellValueChanged += new CellValueChangedEventHandler( this.gridView1_CellValueChanged );
			this.gridView1.CellValueChanged += new CellValueChangedEventHandler( this.gridView1_CellValueChanging );
			this.gridView1.CustomColumnDisplayText += new CustomColumnDisplayTextEventHandler( this.gridView1_CustomColumnDisplayText );
			this.gridView1.ValidatingEditor += new BaseContainerValidateEditorEventHandler( this.gridView1_ValidatingEditor );
			// 
			// gridCompany
			// 
			this.gridCompany.Caption = "Selskab";
			this.gridCompany.ColumnEdit = this.repositoryItemCompany;
			this.gridCompany.FieldName = "CompanyId";
			this.gridCompany.MinWidth = 150;
			this.gridCompany.Name = "gridCompany";
			this.gridCompany.OptionsColumn.AllowEdit = false;
			this.gridCompany.Visible = true;
			this.gridCompany.VisibleIndex = 0;
			this.gridCompany.Width = 150;
			// 
			// repositoryItemCompany
			// 
			this.repositoryItemCompany.AutoHeight = false;
			serializableAppearanceObject2.BackColor = Color.FromArgb( 224, 224, 224 );
			serializableAppearanceObject2.Options.UseBackColor = true;
			serializableAppearanceObject3.BackColor = Color.FromArgb( 224, 224, 224 );
			serializableAppearanceObject3.Options.UseBackColor = true;
			this.repositoryItemCompany.Buttons.AddRange( new EditorButton[] {
				new EditorButton( ButtonPredefines.Combo, "", -1, true, true, false, editorButtonImageOptions1, new KeyShortcut( Keys.None ), serializableAppearanceObject1, serializableAppearanceObject2, serializableAppearanceObject3, serializableAppearanceObject4, "", null, null, ToolTipAnchor.Default )} );
			this.repositoryItemCompany.Name = "repositoryItemCompany";
			this.repositoryItemCompany.PopupWidthMode = PopupWidthMode.ContentWidth;
			this.repositoryItemCompany.ShowFooter = false;
			this.repositoryItemCompany.ShowHeader = false;
			// 
			// gridType
			// 
			this.gridType.Caption = "Type";
			this.gridType.ColumnEdit = this.repositoryItemLookUpDeputyType;
			this.gridType.FieldName = "DeputyType";
			this.gridType.MaxWidth = 100;
			this.gridType.Name = "gridType";
			this.gridType.ShowButtonMode = ShowButtonModeEnum.ShowAlways;
			this.gridType.Visible = true;
			this.gridType.VisibleIndex = 1;
			// 
			// repositoryItemLookUpDeputyType
			// 
			this.repositoryItemLookUpDeputyType.AcceptEditorTextAsNewValue = DefaultBoolean.True;
			this.repositoryItemLookUpDeputyType.AutoHeight = false;
			serializableAppearanceObject6.BackColor = Color.FromArgb( 224, 224, 224 );
			serializableAppearanceObject6.Options.UseBackColor = true;
			serializableAppearanceObject7.BackColor = Color.FromArgb( 224, 224, 224 );
			serializableAppearanceObject7.Options.UseBackColor = true;
			this.repositoryItemLookUpDeputyType.Buttons.AddRange( new EditorButton[] {
				new EditorButton( ButtonPredefines.Combo, "", -1, true, true, false, editorButtonImageOptions2, new KeyShortcut( Keys.None ), serializableAppearanceObject5, serializableAppearanceObject6, serializableAppearanceObject7, serializableAppearanceObject8, "", null, null, ToolTipAnchor.Default )} );
			this.repositoryItemLookUpDeputyType.Name = "repositoryItemLookUpDeputyType";
			this.repositoryItemLookUpDeputyType.PopupWidthMode = PopupWidthMode.UseEditorWidth;
			this.repositoryItemLookUpDeputyType.ShowFooter = false;
			this.repositoryItemLookUpDeputyType.ShowHeader = false;
			// 
			// gridName
			// 
			this.gridName.Caption = "Navn";
			this.gridName.ColumnEdit = this.repositoryItemDeputy;
			this.gridName.FieldName = "DeputyId";
			this.gridName.MinWidth = 175;
			this.gridName.Name = "gridName";
			this.gridName.ShowButtonMode = ShowButtonModeEnum.ShowAlways;
			this.gridName.Visible = true;
			this.gridName.VisibleIndex = 2;
			this.gridName.Width = 175;
			// 
			// repositoryItemDeputy
			// 
			this.repositoryItemDeputy.AutoHeight = false;
			serializableAppearanceObject10.BackColor = Color.FromArgb( 224, 224, 224 );
			serializableAppearanceObject10.Options.UseBackColor = true;
			serializableAppearanceObject11.BackColor = Color.FromArgb( 224, 224, 224 );
			serializableAppearanceObject11.Options.UseBackColor = true;
			this.repositoryItemDeputy.Buttons.AddRange( new EditorButton[] {
				new EditorButton( ButtonPredefines.Combo, "", -1, true, true, false, editorButtonImageOptions3, new KeyShortcut( Keys.None ), serializableAppearanceObject9, serializableAppearanceObject10, serializableAppearanceObject11, serializableAppearanceObject12, "", null, null, ToolTipAnchor.Default )} );
			this.repositoryItemDeputy.Name = "repositoryItemDeputy";
			this.repositoryItemDeputy.PopupWidthMode = PopupWidthMode.ContentWidth;
			this.repositoryItemDeputy.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoSuggest;
			this.repositoryItemDeputy.ShowFooter = false;
			this.repositoryItemDeputy.ShowHeader = false;
			// 
			// OutOfOfficeControl
			// 
			this.AutoScaleDimensions = new SizeF( 6F, 13F );
			this.AutoScaleMode = AutoScaleMode.Font;
			this.AutoSize = true;
			this.BackColor = Color.White;
			this.Controls.Add( this.gridControl1 );
			this.Margin = new Padding( 0 );
			this.Name = "OutOfOfficeControl";
			this.Size = new Size( 736, 201 );
			((ISupportInitialize) (this.gridControl1)).EndInit();
			((ISupportInitialize) (this.companiesSource)).EndInit();
			((ISupportInitialize) (this.gridView1)).EndInit();
			((ISupportInitialize) (this.repositoryItemCompany)).EndInit();
			((ISupportInitialize) (this.repositoryItemLookUpDeputyType)).EndInit();
			((ISupportInitialize) (this.repositoryItemDeputy)).EndInit();
			this.ResumeLayout( false );
		}
	}
}
