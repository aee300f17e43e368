/*
 * A WinForms pager control that holds a 1-based page number, a total item count and a page size,
 * and shows them on a single toolbar. The constructor builds first, previous, page number, "of N",
 * next and last tools. Changes to any of the three values go through UpdatePageNumberUI, which
 * rewrites the number and caption and enables or disables the four buttons. Button clicks only set
 * PageNumber, and its setter raises PageChanged, so a handler can read StartIndex and EndIndex to
 * get the range to load. An optional refresh button raises RefreshData instead.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinToolbars;
using static Elvetix.Core.Win.UI.ZenneRixUiHelper;

namespace Elvetix.Core.Win.UI.Controls {
	/// <summary>
	/// Double-clicking the control in the designer wires a PageChanged handler.
	/// </summary>
	[DefaultEvent("PageChanged")]
	public class PagingControl : UserControl {

		#region Member Variables

		/// <summary>
		/// These keys are used three ways: to create the tools, to look them up in
		/// UpdatePageNumberUI, and to match clicks in ultraToolbarsManager1_ToolClick. Each key
		/// must be unique in the manager's Tools collection.
		/// </summary>
		private const string TOOL_FIRSTPAGE = "FirstPage";
		private const string TOOL_PREVPAGE = "PrevPage";
		private const string TOOL_NEXTPAGE = "NextPage";
		private const string TOOL_LASTPAGE = "LastPage";
		private const string TOOL_PAGENUM = "PageNumber";
		private const string TOOL_TOTALPAGES = "TotalPages";
		private const string TOOL_REFRESH = "Refresh";

		private UltraToolbar _toolbar;

		/// <summary>
		/// 0 means there are no items; otherwise the page is 1-based.
		/// </summary>
		private int _pageNumber = 0;
		private int _totalItems = 0;
		/// <summary>
		/// Starts at 0 so that the constructor's ItemsPerPage = 10 differs from it and gets past
		/// the setter's early return.
		/// </summary>
		private int _itemsPerPage = 0;
		private bool _bAllowRefresh = false;

		private IContainer components;
		private Panel PagingControl_Fill_Panel;
		private UltraToolbarsManager ultraToolbarsManager1;
		private UltraToolbarsDockArea _PagingControl_Toolbars_Dock_Area_Left;
		private UltraToolbarsDockArea _PagingControl_Toolbars_Dock_Area_Right;
		private UltraToolbarsDockArea _PagingControl_Toolbars_Dock_Area_Bottom;
		private UltraToolbarsDockArea _PagingControl_Toolbars_Dock_Area_Top;

		/// <summary>
		/// Raised only by the PageNumber setter; Assign, TotalItems and ItemsPerPage change the
		/// display without raising it.
		/// </summary>
		public event EventHandler PageChanged;
		/// <summary>
		/// Raised only when the refresh tool is clicked, and that tool exists only while
		/// AllowRefresh is true.
		/// </summary>
		public event EventHandler RefreshData;

		#endregion

		#region Constructors

		public PagingControl() {
			InitializeComponent();
			// These settings pin the toolbar so the user cannot customize, float, hide or drag it.
			ultraToolbarsManager1.ToolbarSettings.AllowCustomize = DefaultableBoolean.False;
			ultraToolbarsManager1.ToolbarSettings.AllowFloating = DefaultableBoolean.False;
			ultraToolbarsManager1.ToolbarSettings.AllowHiding = DefaultableBoolean.False;
			ultraToolbarsManager1.ToolbarSettings.FillEntireRow = DefaultableBoolean.True;
			ultraToolbarsManager1.ToolbarSettings.GrabHandleStyle = GrabHandleStyle.Never;

			_toolbar = ultraToolbarsManager1.Toolbars.AddToolbar("bar");
			_toolbar.DockedPosition = DockedPosition.Top;

			// Customize the appearance of the toolbar so that
			// its background is just white
			ultraToolbarsManager1.ToolbarSettings.Appearance.BackColor = ThemeColors.White;
			ultraToolbarsManager1.ToolbarSettings.Appearance.BorderColor = ThemeColors.Dark_Gray;
			ultraToolbarsManager1.ToolbarSettings.DockedAppearance.BackColor = ThemeColors.White;
			ultraToolbarsManager1.ToolbarSettings.DockedAppearance.BorderColor = ThemeColors.Dark_Gray;
			ultraToolbarsManager1.ToolbarSettings.BorderStyleDocked = Infragistics.Win.UIElementBorderStyle.Solid;
			ultraToolbarsManager1.UseFlatMode = DefaultableBoolean.True;
			ultraToolbarsManager1.UseOsThemes = DefaultableBoolean.False;
			ultraToolbarsManager1.UseAppStyling = false;

			// Each tool is registered in the manager first and then placed on the toolbar by key.
			// The toolbar's order is the order of the AddTool calls.
			var firstPageButton = new ButtonTool(TOOL_FIRSTPAGE);
			firstPageButton.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Paginate_First_16x16;
			ultraToolbarsManager1.Tools.Add(firstPageButton);
			_toolbar.Tools.AddTool(firstPageButton.Key);

			var prevPageButton = new ButtonTool(TOOL_PREVPAGE);
			prevPageButton.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Paginate_Previous_16x16;
			ultraToolbarsManager1.Tools.Add(prevPageButton);
			_toolbar.Tools.AddTool(prevPageButton.Key);

			// Disabled so the number is display only; paging happens through the buttons.
			var pageNumber = new TextBoxTool(TOOL_PAGENUM) {Text = "0"};
			pageNumber.SharedProps.Enabled = false;
			pageNumber.SharedProps.AppearancesSmall.Appearance.TextHAlign = HAlign.Center;
			ultraToolbarsManager1.Tools.Add(pageNumber);
			_toolbar.Tools.AddTool(pageNumber.Key);

			var ofTotalPagesLabel = new LabelTool(TOOL_TOTALPAGES);
			ofTotalPagesLabel.SharedProps.AppearancesSmall.Appearance.TextHAlign = HAlign.Left;
			ultraToolbarsManager1.Tools.Add(ofTotalPagesLabel);
			_toolbar.Tools.AddTool(ofTotalPagesLabel.Key);

			var nextPageButton = new ButtonTool(TOOL_NEXTPAGE);
			nextPageButton.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Paginate_Next_16x16;
			ultraToolbarsManager1.Tools.Add(nextPageButton);
			_toolbar.Tools.AddTool(nextPageButton.Key);

			var lastPageButton = new ButtonTool(TOOL_LASTPAGE);
			lastPageButton.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Paginate_Last_16x16;
			ultraToolbarsManager1.Tools.Add(lastPageButton);
			_toolbar.Tools.AddTool(lastPageButton.Key);

			// Goes through the setter so UpdatePageNumberUI runs, showing 0, "of 0" and disabled
			// buttons. It must stay after the tools are added, since they are looked up by key.
			ItemsPerPage = 10;
			// Shrinks the control to the toolbar's height.
			Height = _toolbar.Height;
		}

		#endregion

		#region Methods

		/// <summary>
		/// Starts over at page 1, or at page 0 when totalItems is 0; a negative count throws.
		/// Fields are set directly, so PageChanged is not raised.
		/// </summary>
		public void Assign(int totalItems) {

			if (totalItems < 0) {
				throw new ArgumentException("The value must be >= 0.", "totalItems");
			}

			// Reset first so that a count of 0 leaves page 0 of 0.
			_pageNumber = 0;
			_totalItems = 0;

			if (totalItems > 0) {
				_pageNumber = 1;
				_totalItems = totalItems;
			}

			UpdatePageNumberUI();
		}

		#endregion

		#region Properties

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DefaultValue(10)]
		public int ItemsPerPage {
			get { return _itemsPerPage; }
			set {
				if (_itemsPerPage == value) {
					return;
				}
				_itemsPerPage = value;
				// Only the display is updated; PageNumber stays as it is and PageChanged is not
				// raised.
				UpdatePageNumberUI();
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int PageNumber {
			get { return _pageNumber; }
			set {
				if (_pageNumber == value) {
					return;
				}
				// Raised only on an actual change. The value is taken as given; the range is kept
				// only through the buttons' enabled states.
				_pageNumber = value;
				OnPageChanged();
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int TotalItems {
			get { return _totalItems; }
			set {
				// The page number is not clamped here. At page 3, cutting the total to 15 items
				// gives NumPages 2, so the display reads "3" "of 2" with Previous enabled and Next
				// disabled.
				if (_totalItems == value) {
					return;
				}
				_totalItems = value;
				UpdatePageNumberUI();
			}
		}

		public int StartIndex {
			get {
				if (PageNumber <= 0) {
					// Page 0 means there are no items; the start still reports 1.
					return 1;
				}
				// 1-based: page 3 at 10 per page gives 21.
				return (PageNumber - 1) * ItemsPerPage + 1;
			}
		}

		public int EndIndex {
			// Not capped at TotalItems: 25 items on page 3 at 10 per page gives 21 to 30.
			get { return StartIndex + ItemsPerPage - 1; }
		}

		public int NumPages {
			get {
				// Covers both no items and a negative count set through TotalItems.
				if (TotalItems <= 0) {
					return 0;
				}
				// Rounds up: 25 items at 10 per page gives 3 pages.
				return (int) Math.Ceiling((double) TotalItems/ItemsPerPage);
			}
		}

		[DefaultValue(false)]
		public bool AllowRefresh {
			get { return _bAllowRefresh; }
			set {
				if (_bAllowRefresh == value) {
					return;
				}
				_bAllowRefresh = value;
				// A new tool is built each time this is switched on, and it is placed after the
				// last page button.
				if (_bAllowRefresh) {
					var refresh = new ButtonTool(TOOL_REFRESH);
					refresh.SharedProps.AppearancesSmall.Appearance.Image = SharedResourceHelper.Refresh_Green_16x16;
					ultraToolbarsManager1.Tools.Add(refresh);
					var tool = _toolbar.Tools.AddTool(refresh.Key);
					// Draws a group separator before the refresh button, which is added after the
					// last page button.
					tool.InstanceProps.IsFirstInGroup = true;
				}
				else {
					// The equality check above means this runs only after a true value added the
					// tool, so the key is present.
					ultraToolbarsManager1.Tools.Remove(ultraToolbarsManager1.Tools[TOOL_REFRESH]);
				}
			}
		}

		#endregion

		#region Event Triggers

		/// <summary>
		/// The display and button states are updated before handlers run.
		/// </summary>
		private void OnPageChanged() {
			UpdatePageNumberUI();

			if (PageChanged != null) {
				PageChanged.Invoke(this, EventArgs.Empty);
			}
		}

		private void OnRefreshData() {
			if (RefreshData != null) {
				RefreshData.Invoke(this, EventArgs.Empty);
			}
		}

		#endregion

		#region Private Methods

		/// <summary>
		/// Tools are looked up by key and cast, so each key must still name a tool of that type.
		/// </summary>
		private void UpdatePageNumberUI() {
			((TextBoxTool) ultraToolbarsManager1.Tools[TOOL_PAGENUM]).Text = PageNumber.ToString();
			((LabelTool) ultraToolbarsManager1.Tools[TOOL_TOTALPAGES]).SharedProps.Caption = "of " + NumPages;

			UpdateButtonEnabledState();
		}

		private void UpdateButtonEnabledState() {
			var firstPage = ultraToolbarsManager1.Tools[TOOL_FIRSTPAGE];
			var prevPage = ultraToolbarsManager1.Tools[TOOL_PREVPAGE];

			// With no items, PageNumber and NumPages are both 0, so all four buttons are disabled.
			var enabled = (PageNumber > 1);
			firstPage.SharedProps.Enabled = enabled;
			prevPage.SharedProps.Enabled = enabled;

			var nextPage = ultraToolbarsManager1.Tools[TOOL_NEXTPAGE];
			var lastPage = ultraToolbarsManager1.Tools[TOOL_LASTPAGE];

			// On page 3 of 3 this is false, so Next and Last are disabled.
			enabled = (PageNumber < NumPages);
			nextPage.SharedProps.Enabled = enabled;
			lastPage.SharedProps.Enabled = enabled;
		}

		/// <summary>
		/// Wired in InitializeComponent. Clicks on the page number box or the label match no case
		/// and do nothing.
		/// </summary>
		private void ultraToolbarsManager1_ToolClick(object sender, ToolClickEventArgs e) {
			var toolKey = e.Tool.Key;

			switch (toolKey) {
				case TOOL_FIRSTPAGE:
					PageNumber = 1;
					break;
				case TOOL_NEXTPAGE:
					// Stays in range only because Next is disabled on the last page.
					PageNumber++;
					break;
				case TOOL_PREVPAGE:
					// Stays in range only because Previous is disabled on page 1 and below.
					PageNumber--;
					break;
				case TOOL_LASTPAGE:
					// If the control is already on the last page, the setter's equality check
					// skips the event.
					PageNumber = NumPages;
					break;
				case TOOL_REFRESH:
					OnRefreshData();
					break;
			}
		}

		#endregion

		#region Designer

		/// <summary>
		/// The toolbars manager was created with components, so it is disposed here.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Lays out the four dock areas around a fill panel, with the toolbars manager docking
		/// inside this control. The constructor later replaces the designer Height of 57.
		/// </summary>
		private void InitializeComponent() {
			components = new Container();
			PagingControl_Fill_Panel = new Panel();
			ultraToolbarsManager1 = new UltraToolbarsManager(components);
			_PagingControl_Toolbars_Dock_Area_Left = new UltraToolbarsDockArea();
			_PagingControl_Toolbars_Dock_Area_Right = new UltraToolbarsDockArea();
			_PagingControl_Toolbars_Dock_Area_Top = new UltraToolbarsDockArea();
			_PagingControl_Toolbars_Dock_Area_Bottom = new UltraToolbarsDockArea();
			((ISupportInitialize) ultraToolbarsManager1).BeginInit();
			SuspendLayout();
			//
			// PagingControl_Fill_Panel
			//
			PagingControl_Fill_Panel.Cursor = Cursors.Default;
			PagingControl_Fill_Panel.Dock = DockStyle.Fill;
			PagingControl_Fill_Panel.Location = new Point(0, 25);
			PagingControl_Fill_Panel.Name = "PagingControl_Fill_Panel";
			PagingControl_Fill_Panel.Size = new Size(419, 32);
			PagingControl_Fill_Panel.TabIndex = 0;
			//
			// ultraToolbarsManager1
			//
			ultraToolbarsManager1.DesignerFlags = 1;
			ultraToolbarsManager1.DockWithinContainer = this;
			ultraToolbarsManager1.ToolClick += new ToolClickEventHandler(ultraToolbarsManager1_ToolClick);
			//
			// _PagingControl_Toolbars_Dock_Area_Left
			//
			_PagingControl_Toolbars_Dock_Area_Left.AccessibleRole = AccessibleRole.Grouping;
			_PagingControl_Toolbars_Dock_Area_Left.BackColor = SystemColors.Control;
			_PagingControl_Toolbars_Dock_Area_Left.DockedPosition = DockedPosition.Left;
			_PagingControl_Toolbars_Dock_Area_Left.ForeColor = SystemColors.ControlText;
			_PagingControl_Toolbars_Dock_Area_Left.Location = new Point(0, 25);
			_PagingControl_Toolbars_Dock_Area_Left.Name = "_PagingControl_Toolbars_Dock_Area_Left";
			_PagingControl_Toolbars_Dock_Area_Left.Size = new Size(0, 32);
			_PagingControl_Toolbars_Dock_Area_Left.ToolbarsManager = ultraToolbarsManager1;
			//
			// _PagingControl_Toolbars_Dock_Area_Right
			//
			_PagingControl_Toolbars_Dock_Area_Right.AccessibleRole = AccessibleRole.Grouping;
			_PagingControl_Toolbars_Dock_Area_Right.BackColor = SystemColors.Control;
			_PagingControl_Toolbars_Dock_Area_Right.DockedPosition = DockedPosition.Right;
			_PagingControl_Toolbars_Dock_Area_Right.ForeColor = SystemColors.ControlText;
			_PagingControl_Toolbars_Dock_Area_Right.Location = new Point(419, 25);
			_PagingControl_Toolbars_Dock_Area_Right.Name = "_PagingControl_Toolbars_Dock_Area_Right";
			_PagingControl_Toolbars_Dock_Area_Right.Size = new Size(0, 32);
			_PagingControl_Toolbars_Dock_Area_Right.ToolbarsManager = ultraToolbarsManager1;
			//
			// _PagingControl_Toolbars_Dock_Area_Top
			//
			_PagingControl_Toolbars_Dock_Area_Top.AccessibleRole = AccessibleRole.Grouping;
			_PagingControl_Toolbars_Dock_Area_Top.BackColor = SystemColors.Control;
			_PagingControl_Toolbars_Dock_Area_Top.DockedPosition = DockedPosition.Top;
			_PagingControl_Toolbars_Dock_Area_Top.ForeColor = SystemColors.ControlText;
			_PagingControl_Toolbars_Dock_Area_Top.Location = new Point(0, 0);
			_PagingControl_Toolbars_Dock_Area_Top.Name = "_PagingControl_Toolbars_Dock_Area_Top";
			_PagingControl_Toolbars_Dock_Area_Top.Size = new Size(419, 25);
			_PagingControl_Toolbars_Dock_Area_Top.ToolbarsManager = ultraToolbarsManager1;
			//
			// _PagingControl_Toolbars_Dock_Area_Bottom
			//
			_PagingControl_Toolbars_Dock_Area_Bottom.AccessibleRole = AccessibleRole.Grouping;
			_PagingControl_Toolbars_Dock_Area_Bottom.BackColor = SystemColors.Control;
			_PagingControl_Toolbars_Dock_Area_Bottom.DockedPosition = DockedPosition.Bottom;
			_PagingControl_Toolbars_Dock_Area_Bottom.ForeColor = SystemColors.ControlText;
			_PagingControl_Toolbars_Dock_Area_Bottom.Location = new Point(0, 57);
			_PagingControl_Toolbars_Dock_Area_Bottom.Name = "_PagingControl_Toolbars_Dock_Area_Bottom";
			_PagingControl_Toolbars_Dock_Area_Bottom.Size = new Size(419, 0);
			_PagingControl_Toolbars_Dock_Area_Bottom.ToolbarsManager = ultraToolbarsManager1;
			//
			// PagingControl
			//
			AutoScaleDimensions = new SizeF(6F, 13F);
			AutoScaleMode = AutoScaleMode.Font;
			Controls.Add(PagingControl_Fill_Panel);
			Controls.Add(_PagingControl_Toolbars_Dock_Area_Left);
			Controls.Add(_PagingControl_Toolbars_Dock_Area_Right);
			Controls.Add(_PagingControl_Toolbars_Dock_Area_Bottom);
			Controls.Add(_PagingControl_Toolbars_Dock_Area_Top);
			Name = "PagingControl";
			Size = new Size(419, 57);
			((ISupportInitialize) ultraToolbarsManager1).EndInit();
			ResumeLayout(false);
		}

		#endregion
	}
}
