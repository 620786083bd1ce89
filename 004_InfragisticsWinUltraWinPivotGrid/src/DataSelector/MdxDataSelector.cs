/*
 * Lets a user pick a catalog and a cube from an MDX data source and then shows that cube's
 * metadata as a tree, from which hierarchies and measures can be dragged onto the pivot grid's
 * drop areas. Only one data source call runs at a time, tracked by inProgress. StartAsyncMethod
 * sets it, disables the controls and calls the source. The completion events hooked by
 * HookDataSourceEvents call EndAsyncMethod, which clears it and moves to the next step: Initialize
 * leads to GetCatalogs, a catalog choice runs SetCatalog and fills the cubes, and a cube choice
 * runs SetCube and builds the tree. If no window handle exists yet, the data source setup waits
 * for OnHandleCreated.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinPivotGrid;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.UltraWinTree;
using Infragistics.Win.Touch;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Mdx;

namespace Infragistics.Win.UltraWinPivotGrid.DataSelector
{

	/// <summary>
	/// Mdx data source selector control. 
	/// </summary>
	[ToolboxItem(true)]
	[ToolboxBitmap(typeof(UltraPivotGrid), "ToolboxBitmaps.CLR2.MdxDataSelector.png")]
    public partial class MdxDataSelector 
        : UserControl, 
        ISupportTouchMetrics
	{
        #region Private vars

        /// <summary>
        /// The connected source; its events are hooked only while it is the current value and the
        /// handle exists. Null leaves the combos and tree empty.
        /// </summary>
        private MdxDataSource dataSource = null;
		/// <summary>
		/// Which async step is pending; None means idle. The public setters and Initialize throw
		/// while this is not None, and StartAsyncMethod throws if it is already set.
		/// </summary>
		private AsyncMethod inProgress = AsyncMethod.None;
		/// <summary>
		/// Set when DataSource is assigned before the handle exists; OnHandleCreated consumes it
		/// and runs the deferred switch.
		/// </summary>
		private bool dataSourceInitializationPending = false;
		private bool showMeasures = true;
		private bool showDimensions = true;
		/// <summary>
		/// Lazy image cache indexed by the numeric value of each StockImages member and sized to
		/// the enum's value count on first use; Dispose releases the entries.
		/// </summary>
		private Image[] images = null;
		private DragImageManager dragImageManager = null;
		private AppearanceHolder appearanceHolder = null;

		#endregion

		#region Private enums, classes

		/// <summary>
		/// Every value except None and ExternalChange maps to one data source call. ExternalChange
		/// only marks a change begun outside this control, from DataSourceChanging until
		/// DataSourceChanged.
		/// </summary>
		private enum AsyncMethod
		{
			None,
			Initialize,
			GetCatalogs,
			GetCubes,
			SetCatalog,
			SetCube,
			ExternalChange
		}

		/// <summary>
		/// Comparer implementation to sort MetadataTreeItems.
		/// Measures before dimensions, folders before other items, all else sorted by caption.
		/// </summary>
		private class MetadataTreeItemComparer : IComparer<MetadataTreeItem>
		{
			#region IComparer<MetadataTreeItem> Members

			/// <summary>
			/// Rules apply in order. Example: children folder F, measure M and dimension D sort as
			/// F, M, D. M vs D hits the first rule; M vs F falls to the fourth rule (y is a
			/// folder), so F comes first. Two items of the same kind, such as two hierarchies, fall
			/// through to the caption comparison. A null on either side counts as equal.
			/// </summary>
			int IComparer<MetadataTreeItem>.Compare(MetadataTreeItem x, MetadataTreeItem y)
			{
				if (x == null || y == null)
					return 0;

				if (x.Type == MetadataTreeItemType.Measure && y.Type == MetadataTreeItemType.Dimension)
					return -1;

				if (x.Type == MetadataTreeItemType.Dimension && y.Type == MetadataTreeItemType.Measure)
					return 1;

				if (x.Type == MetadataTreeItemType.Folder && y.Type != MetadataTreeItemType.Folder)
					return -1;

				if (y.Type == MetadataTreeItemType.Folder && x.Type != MetadataTreeItemType.Folder)
					return 1;

				return x.Caption.CompareTo(y.Caption);
			}
			#endregion
		}

		#endregion

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the MdxDataSelector class.
		/// </summary>
		public MdxDataSelector()
		{
			// InitializeComponent must run first because InitializeUI sets properties and hooks
			// events on the controls it creates.
			this.InitializeComponent();
			this.InitializeUI();
		}

		#endregion

		#region Properties

		/// <summary>
		/// Set only by Initialize and passed to the panel so the panel can connect to this grid.
		/// </summary>
		private UltraPivotGrid pivotGrid = null;

        #region DragImageManager Property

        /// <summary>
        /// Created on first use so a drag image manager exists only after a drag has started;
        /// Dispose releases it.
        /// </summary>
        private DragImageManager DragImageManager
        {
            get
            {
                if (this.dragImageManager == null)
                    this.dragImageManager = new DragImageManager();

                return this.dragImageManager;
            }
        }

        #endregion //DragImageManager Property

        /// <summary>
		/// Gets/sets whether the browser should be allowed to select measures.
		/// </summary>
		[LocalizedDescription("LD_MdxDataSelector_P_ShowMeasures")]
		[LocalizedCategory("LC_Behavior")]
		public bool ShowMeasures
		{
			get
			{
				return this.showMeasures;
			}
			set
			{
				if (value != this.showMeasures)
				{
					if (this.inProgress != AsyncMethod.None)
						throw new CannotModifyObjectException(this.GetType().Name);

					// The tree is rebuilt from the current source's metadata tree; if that tree is
					// null, PopulateTree leaves the nodes as they are.
					this.showMeasures = value;

					//Cause refreshing of the tree
					if (this.dataSource != null)
						this.PopulateTree(((OlapDataSource)this.dataSource).DataSourceInternal.MetadataTree, this.tree);
				}
			}
		}

		/// <summary>
		/// Gets/sets whether the selector can drag out dimension hierarchies.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_MdxDataSelector_P_ShowDimensions")]
		public bool ShowDimensions
		{
			get
			{
				return this.showDimensions;
			}
			set
			{
				if (value != this.showDimensions)
				{
					if (this.inProgress != AsyncMethod.None)
						throw new CannotModifyObjectException(this.GetType().Name);

					// As with ShowMeasures, a rebuild hides or shows dimension nodes, together
					// with all nodes below them.
					this.showDimensions = value;

					//Cause refreshing of the tree
					if (this.dataSource != null)
						this.PopulateTree(((OlapDataSource)this.dataSource).DataSourceInternal.MetadataTree, this.tree);
				}
			}
		}

		/// <summary>
		/// Gets/sets the appearance of the selector.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraPivotGrid_P_Appearance")]
		public AppearanceBase Appearance
		{
			get
			{
				// Both accessors create the holder and attach the change handler before any
				// appearance is read or stored, so later changes repaint the panel.
				if (this.appearanceHolder == null)
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.OnAppearanceSubObjectPropChanged;
				}
				return this.appearanceHolder.Appearance;
			}
			set
			{
				if (this.appearanceHolder == null)
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.OnAppearanceSubObjectPropChanged;
				}

				if (value != this.appearanceHolder.Appearance)
				{
					this.appearanceHolder.Appearance = value;
				}
			}
		}

		private void OnAppearanceSubObjectPropChanged(PropChangeInfo propChange)
		{
			// Before the handle exists there is nothing to repaint; the panel picks up the
			// appearance through InitAppearance once it is initialized.
			if (this.panel.IsHandleCreated)
				this.panel.DirtyView(true, true);
		}


		/// <summary>
		/// Besides the designer, InitAppearance and PopulateTree use this as the test for whether a
		/// user appearance exists to apply.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected internal bool ShouldSerializeAppearance()
		{
			return this.appearanceHolder != null && this.appearanceHolder.HasAppearance && this.appearanceHolder.ShouldSerialize();
		}

		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			if (this.ShouldSerializeAppearance())
			{
				this.appearanceHolder.Reset();
			}
		}

		/// <summary>
		/// Gets/sets which MDX data source to connect to.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_MdxDataSelector_P_DataSource")]
		public MdxDataSource DataSource
		{
			get
			{
				return this.dataSource;
			}
			set
			{
				if (value != this.dataSource)
				{
					if (this.inProgress != AsyncMethod.None)
						throw new CannotModifyObjectException(this.GetType().Name);

					MdxDataSource oldValue = this.dataSource;
					this.dataSource = value;

					// Without a handle the switch is deferred; OnHandleCreated later calls
					// OnDataSourceChanged with a null old value, since no events were hooked for
					// an earlier source in that case.
					if (this.IsHandleCreated)
						this.OnDataSourceChanged(oldValue, this.dataSource);
					else
						this.dataSourceInitializationPending = true;
				}
			}
		}

		/// <summary>
		/// Old combo items and tree nodes are cleared first, so nothing from the previous source
		/// stays visible. A source that is still initializing gets no new request, but is marked as
		/// initializing so that its later completion event, which reaches the hooked handlers, is handled.
		/// </summary>
		private void OnDataSourceChanged(MdxDataSource oldValue, MdxDataSource newValue)
		{
			this.cboCatalog.Items.Clear();
			this.cboCube.Items.Clear();
			this.tree.Nodes.Clear();

			// The old source is unhooked before the new one is hooked, so its completion events
			// can no longer drive this control's state.
			this.HookDataSourceEvents(oldValue, false);
			this.HookDataSourceEvents(newValue, true);

			if (newValue != null && !newValue.IsInitialized && !newValue.IsInitializing)
			{
				this.StartAsyncMethod(AsyncMethod.Initialize);
			}
			else if (newValue != null && newValue.IsInitialized)
			{
				// An already initialized source skips Initialize and goes straight to listing
				// catalogs.
				this.StartAsyncMethod(AsyncMethod.GetCatalogs);
			}
			else if (newValue != null && newValue.IsInitializing)
			{
				this.inProgress = AsyncMethod.Initialize;
				this.Cursor = Cursors.AppStarting;
			}
		}
		#endregion //Properties

		#region Internal methods

		/// <summary>
		/// Throws while a step is pending. The show flags are set before DataSource so that the
		/// tree built after the new source loads uses them. Assigning DataSource may start the
		/// Initialize or GetCatalogs chain at once, when the handle exists.
		/// </summary>
		internal void Initialize(UltraPivotGrid pivotGrid, MdxDataSource dataSource, bool showDimensions = true, bool showMeasures = true)
		{
			if (this.inProgress != AsyncMethod.None)
				throw new CannotModifyObjectException(this.GetType().Name);

			this.pivotGrid = pivotGrid;
			ShowDimensions = showDimensions;
			ShowMeasures = showMeasures;
			DataSource = dataSource;

			// Without a handle, OnHandleCreated connects the panel instead.
			if (this.IsHandleCreated)
				this.InitializePanel();
		}

		/// <summary>
		/// The panel calls InitAppearance back to merge this control's appearance into its own.
		/// </summary>
		private void InitializePanel()
		{
			// connect the ui to the pivotgrid
			this.panel.Initialize(this.pivotGrid, null, new PanelUIElement.InitAppearanceDelegate(this.InitAppearance));
		}

		/// <summary>
		/// Merges the user appearance into the resolved data only when one is set; otherwise the
		/// panel's defaults remain.
		/// </summary>
		private void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, UIStates state = UIStates.Normal)
		{
			if (this.ShouldSerializeAppearance())
				this.Appearance.MergeData(ref appearance, ref flags);
		}
		#endregion //Internal methods

		#region Public overrides
		
	
		/// <summary>
		/// Dispose overridden.
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (this.components != null)
					this.components.Dispose();

				// Unhooking stops the source's events from calling into this disposed control.
				this.HookDataSourceEvents(this.dataSource, false);

				if (this.dragImageManager != null)
				{
					this.dragImageManager.Dispose();
					this.dragImageManager = null;
				}

				if (this.images != null)
				{
					for (int i = 0; i < this.images.Length; i++)
					{
						if (this.images[i] != null)
							this.images[i].Dispose();
					}

					this.images = null;
				}
			}

			base.Dispose(disposing);
		}


		/// <summary>
		/// OnHandleCreated overridden.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnHandleCreated(EventArgs e)
		{
			// The base call comes first so the handle exists, then the panel is connected, and
			// only then is a deferred data source started.
			base.OnHandleCreated(e);

			this.InitializePanel();

			if (this.dataSourceInitializationPending)
			{
				this.dataSourceInitializationPending = false;
				this.OnDataSourceChanged(null, this.dataSource);
			}
		}

		#endregion //Public overrides

		#region Private methods

		#region UI init

		/// <summary>
		/// DropDownList limits the combos to listed items, and the NullText strings show while
		/// nothing is selected. SingleAutoDrag makes the tree raise SelectionDragStart. All three
		/// controls start disabled and are enabled by EndAsyncMethod as steps complete.
		/// </summary>
		private void InitializeUI()
		{
			this.cboCatalog.DropDownStyle = DropDownStyle.DropDownList;
			this.cboCube.DropDownStyle = DropDownStyle.DropDownList;

			this.cboCatalog.SelectionChanged += this.OnComboBoxSelectionChanged;
			this.cboCube.SelectionChanged += this.OnComboBoxSelectionChanged;

			this.cboCatalog.NullText = SR.GetString("Select_A_Catalog");
			this.cboCube.NullText = SR.GetString("Select_A_Cube");

			this.tree.Override.SelectionType = SelectType.SingleAutoDrag;
			this.tree.DisplayStyle = UltraTreeDisplayStyle.WindowsVista;
			this.tree.SelectionDragStart += this.OnTreeSelectionDragStart;
			this.tree.QueryContinueDrag += this.OnTreeQueryContinueDrag;

			this.tree.PressAndHoldGesture += this.OnTreePressAndHoldGesture;

			this.SetEnabledState(false, false, false);

			this.ArrangeControls();
		}

		#region Drag & Drop

		/// <summary>
		/// The drag image is taken from the first selected node's UI element, but a drag starts
		/// only for nodes tagged with a Hierarchy or Measure. The element travels in a DragWrapper
		/// with the data source ID so that the drop target can tell which source it came from.
		/// </summary>
		private void OnTreeSelectionDragStart(object sender, EventArgs e)
		{
			if (this.tree.SelectedNodes.Count > 0)
			{
				//Get the selected node
				UltraTreeNode node = this.tree.SelectedNodes[0];

				//Get the node’s drag image
				TreeNodeUIElement nodeUI = node.UIElement;

				//Initialize a drag image manager
				DragImageManager dim = this.DragImageManager;
				dim.Initialize(nodeUI);

				ICoreOlapElement item = node.Tag as ICoreOlapElement;
				if (item is Hierarchy || item is Measure)
				{
					{
						OlapDataSourceID dataSourceID = OlapDataSourceID.Create(this.dataSource);

						PivotGridDropAreaBase.DragWrapper dw = new PivotGridDropAreaBase.DragWrapper(item, dataSourceID);

						//Start the drag operation
						tree.DoDragDrop(dw, DragDropEffects.Move);
					}
				}
			}
		}

		/// <summary>
		/// Raised repeatedly during the drag. While it continues, the drag image follows the mouse;
		/// on drop or cancel, the image is hidden and the default cursor is restored.
		/// </summary>
		private void OnTreeQueryContinueDrag(object sender, QueryContinueDragEventArgs e)
		{
			if (e.Action == DragAction.Continue)
			{
				this.DragImageManager.ShowDragImage(Control.MousePosition);
				return;
			}

			this.DragImageManager.HideDragImage();
			Cursor.Current = Cursors.Default;
		}

		private void OnTreePressAndHoldGesture(object sender, PressAndHoldGestureEventArgs e)
		{
			e.ShowIndicator = false;
		}

		#endregion //Drag & Drop

		/// <summary>
		/// The item's DataValue holds the Catalog or Cube object stored by PopulateCatalogs or
		/// PopulateCubes, and its Name is sent to the source. A cleared selection or an empty name
		/// starts nothing. Programmatic selection changes reach this handler too, so they also
		/// start SetCatalog or SetCube.
		/// </summary>
		private void OnComboBoxSelectionChanged(object sender, EventArgs e)
		{
			UltraComboEditor cbo = sender as UltraComboEditor;
			ValueListItem selectedItem = cbo.SelectedItem;

			//Catalog selection change
			if (sender == this.cboCatalog)
			{
				Catalog cat = selectedItem != null ? selectedItem.DataValue as Catalog : null;
				string value = cat != null ? cat.Name : null;

				if (!string.IsNullOrEmpty(value))
				{
					this.StartAsyncMethod(AsyncMethod.SetCatalog, new object[] { value });
				}
			}
			else if (sender == this.cboCube)
			{
				Cube cb = selectedItem != null ? selectedItem.DataValue as Cube : null;
				string value = cb != null ? cb.Name : null;

				if (!string.IsNullOrEmpty(value))
				{
					this.StartAsyncMethod(AsyncMethod.SetCube, new object[] { value });
				}
			}
		}
		#endregion //UI init

		#region Async method management

		/// <summary>
		/// Throws if any step is pending, so each step must finish through EndAsyncMethod before
		/// the next starts. The control itself is passed to each call. For SetCatalog and SetCube,
		/// args[0] must be the name. ExternalChange has no case: it only marks the state, sets the
		/// busy cursor and disables the controls.
		/// </summary>
		private void StartAsyncMethod(AsyncMethod method, object[] args = null)
		{
			if (inProgress != AsyncMethod.None)
				throw new Exception(string.Format("StartAsyncMethod({0}) called when {1} still in progress.", method, inProgress));

			inProgress = method;
			this.Cursor = Cursors.AppStarting;

			this.SetEnabledState(false, false, false);

			switch (method)
			{
				case AsyncMethod.Initialize:
					dataSource.InitializeAsync(this);
					break;
				case AsyncMethod.GetCatalogs:
					dataSource.GetCatalogsAsync(this);
					break;
				case AsyncMethod.GetCubes:
					dataSource.GetCubesAsync(this);
					break;
				case AsyncMethod.SetCatalog:
					string catName = args[0] as string;
					dataSource.SetCatalogAsync(catName, true, this);
					break;
				case AsyncMethod.SetCube:
					string cubeName = args[0] as string;
					dataSource.SetCubeAsync(cubeName, true, this);
					break;
			}
		}

		/// <summary>
		/// A completion for a step other than the pending one is ignored. On error the marker and
		/// cursor are reset, but the controls stay disabled as StartAsyncMethod left them.
		/// </summary>
		private void EndAsyncMethod(AsyncMethod method, object[] args = null, bool error = false)
		{
			if (this.inProgress != method)
				return;

			inProgress = AsyncMethod.None;
			this.Cursor = Cursors.Default;

			if (error)
				return;

			switch (method)
			{
				case AsyncMethod.Initialize:
					// inProgress is already None here, so chaining into GetCatalogs does not trip
					// the check in StartAsyncMethod.
					this.StartAsyncMethod(AsyncMethod.GetCatalogs);
					break;
				// The catalog list was filled by OnGetCatalogsAsyncCompleted before this runs;
				// here the source's current catalog is selected if it has one.
				case AsyncMethod.GetCatalogs:
					this.cboCatalog.Enabled = true;
					Catalog currCatalog = dataSource != null ? dataSource.Catalog : null;

					if (currCatalog != null)
						this.cboCatalog.Value = currCatalog;

					break;
				case AsyncMethod.GetCubes:
				// For SetCatalog, args[0] is the cube list from the completion event. Both combos
				// are enabled, but the tree stays disabled until a cube is set.
				case AsyncMethod.SetCatalog:
					CubesCollection cubes = args[0] as CubesCollection;
					this.PopulateCubes(cubes);

					this.cboCatalog.Enabled = true;
					this.cboCube.Enabled = true;
					Cube currCube = dataSource != null ? dataSource.Cube : null;

					if (currCube != null)
						this.cboCube.Value = currCube;

					break;
				// args[0] is the root of the source's metadata tree; once it is shown, all
				// controls are enabled.
				case AsyncMethod.SetCube:
					MetadataTreeItem root = args[0] as MetadataTreeItem;
					this.PopulateTree(root, this.tree);

					this.SetEnabledState(true, true, true);
					break;
				// Changes made outside this control are shown by updating the combo text for the
				// catalog or cube that changed; other change types only re-enable the controls.
				case AsyncMethod.ExternalChange:
					DataSourceChangedEventArgs dsChangedArgs = args != null && args.Length > 0 ? args[0] as DataSourceChangedEventArgs : null;
					if (dsChangedArgs != null && dataSource != null)
					{
						switch (dsChangedArgs.ChangeType)
						{
							case DataSourceChangeType.Catalog:
								if (dataSource.Catalog != null)
									cboCatalog.Text = dataSource.Catalog != null ? dataSource.Catalog.Name : string.Empty;
								break;
							case DataSourceChangeType.Cube:
								if (dataSource.Cube != null)
									cboCube.Text = dataSource.Cube != null ? dataSource.Cube.Name : string.Empty;
								break;
						}
					}

					this.SetEnabledState(true, true, true);
					break;
			}
		}

		#endregion //Async method management

		#region DataSource event handling

		/// <summary>
		/// Existing handlers are always removed first, so hooking the same source twice leaves one
		/// subscription. The new delegates match the earlier ones because they have the same target
		/// and method, which is why the removals take effect.
		/// </summary>
		private void HookDataSourceEvents(MdxDataSource dataSource, bool hook)
		{
			if (dataSource == null)
				return;

			DataSourceErrorHandler dsErrHandler = new DataSourceErrorHandler(this.OnDataSourceError);
			DataSourceChangedHandler dsChangedHandler = new DataSourceChangedHandler(this.OnDataSourceChanged);
			DataSourceChangingHandler dsChangingHandler = new DataSourceChangingHandler(this.OnDataSourceChanging);
			GetCatalogsAsyncCompletedHandler gcAsyncCompletedHandler = new GetCatalogsAsyncCompletedHandler(this.OnGetCatalogsAsyncCompleted);
			GetCubesAsyncCompletedHandler gcbAsyncCompletedHandler = new GetCubesAsyncCompletedHandler(this.OnGetCubesAsyncCompleted);
			InitializeAsyncCompletedHandler initAsyncCompletedHandler = new InitializeAsyncCompletedHandler(this.OnInitializeAsyncCompleted);
			SetCatalogAsyncCompletedHandler sctAsyncCompletedHandler = new SetCatalogAsyncCompletedHandler(this.OnSetCatalogAsyncCompleted);
			SetCubeAsyncCompletedHandler scbAsyncCompletedHandler = new SetCubeAsyncCompletedHandler(this.OnSetCubeAsyncCompleted);

			dataSource.DataSourceError -= dsErrHandler;
			dataSource.DataSourceChanging -= dsChangingHandler;
			dataSource.DataSourceChanged -= dsChangedHandler;
			dataSource.GetCatalogsAsyncCompleted -= gcAsyncCompletedHandler;
			dataSource.GetCubesAsyncCompleted -= gcbAsyncCompletedHandler;
			dataSource.SetCatalogAsyncCompleted -= sctAsyncCompletedHandler;
			dataSource.SetCubeAsyncCompleted -= scbAsyncCompletedHandler;
			dataSource.InitializeAsyncCompleted -= initAsyncCompletedHandler;

			if (hook)
			{
				dataSource.DataSourceError += dsErrHandler;
				dataSource.DataSourceChanging += dsChangingHandler;
				dataSource.DataSourceChanged += dsChangedHandler;
				dataSource.GetCatalogsAsyncCompleted += gcAsyncCompletedHandler;
				dataSource.GetCubesAsyncCompleted += gcbAsyncCompletedHandler;
				dataSource.SetCatalogAsyncCompleted += sctAsyncCompletedHandler;
				dataSource.SetCubeAsyncCompleted += scbAsyncCompletedHandler;
				dataSource.InitializeAsyncCompleted += initAsyncCompletedHandler;
			}
		}

		#endregion //DataSource event handling

		#region Control setup

		private void SetEnabledState(bool catalogEnabled, bool cubeEnabled, bool treeEnabled)
		{
			this.cboCatalog.Enabled = catalogEnabled;
			this.cboCube.Enabled = cubeEnabled;
			this.tree.Enabled = treeEnabled;
		}

		private void OnInitializeAsyncCompleted(object sender, InitializeAsyncCompletedEventArgs e)
		{
			this.EndAsyncMethod(AsyncMethod.Initialize);
		}

		/// <summary>
		/// Any error ends the pending step, whichever it is, with the error flag set.
		/// </summary>
		private void OnDataSourceError(object sender, DataSourceErrorEventArgs e)
		{
			if (inProgress != AsyncMethod.None)
				this.EndAsyncMethod(inProgress, null, true);
		}

		/// <summary>
		/// Only a change raised while idle is treated as external; changes raised during this
		/// control's own calls are ignored here and in OnDataSourceChanged.
		/// </summary>
		private void OnDataSourceChanging(object sender, DataSourceChangingEventArgs e)
		{
			if (inProgress == AsyncMethod.None)
			{
				this.StartAsyncMethod(AsyncMethod.ExternalChange);
			}
		}

		private void OnDataSourceChanged(object sender, DataSourceChangedEventArgs e)
		{
			if (inProgress == AsyncMethod.ExternalChange)
			{
				this.EndAsyncMethod(AsyncMethod.ExternalChange, new object[] { e });
			}
		}

		/// <summary>
		/// The combo is filled before the step ends so that EndAsyncMethod can select the current
		/// catalog among the listed items.
		/// </summary>
		private void OnGetCatalogsAsyncCompleted(object sender, GetCatalogsAsyncCompletedEventArgs e)
		{
			this.PopulateCatalogs(e.Catalogs);
			this.EndAsyncMethod(AsyncMethod.GetCatalogs);

			// The idle check matters because selecting index 0 reaches OnComboBoxSelectionChanged,
			// whose StartAsyncMethod throws if a step is still pending.
			if (e.Catalogs.Count > 0 && this.inProgress == AsyncMethod.None)
				this.cboCatalog.SelectedIndex = 0;
		}

		private void OnGetCubesAsyncCompleted(object sender, GetCubesAsyncCompletedEventArgs e)
		{
			this.PopulateCubes(e.Cubes);
			this.EndAsyncMethod(AsyncMethod.GetCubes);
		}

		private void OnSetCatalogAsyncCompleted(object sender, SetCatalogAsyncCompletedEventArgs e)
		{
			this.EndAsyncMethod(AsyncMethod.SetCatalog, new object[] { e.Cubes });
		}

		/// <summary>
		/// The tree is read from the source's internal metadata tree rather than from the event
		/// arguments.
		/// </summary>
		private void OnSetCubeAsyncCompleted(object sender, SetCubeAsyncCompletedEventArgs e)
		{
			this.EndAsyncMethod(AsyncMethod.SetCube, new object[] { ((OlapDataSource)this.dataSource).DataSourceInternal.MetadataTree });
		}

		#endregion //Control setup

		#region UI populate methods

		/// <summary>
		/// Each item stores the Catalog object as its data value and the caption as its display
		/// text; the selection handler reads the object back to get its Name.
		/// </summary>
		private void PopulateCatalogs(CatalogsCollection catalogs)
		{
			this.cboCatalog.Items.Clear();

			foreach (Catalog cat in catalogs)
			{
				this.cboCatalog.Items.Add(cat, cat.Caption);
			}
		}

		private void PopulateCubes(CubesCollection cubes)
		{
			this.cboCube.Items.Clear();

			foreach (Cube cube in cubes)
			{
				this.cboCube.Items.Add(cube, cube.Caption);
			}
		}

		/// <summary>
		/// A null root leaves the tree unchanged. Otherwise the tree is cleared, a root node is
		/// added with the cube caption and image, and the sorted children are added recursively. A
		/// user ForeColor or ForeColorDisabled is copied to the tree and both combos only when it
		/// is not empty.
		/// </summary>
		private void PopulateTree(MetadataTreeItem data, UltraTree tree)
		{
			if (data == null)
				return;

			tree.Nodes.Clear();

			UltraTreeNode root = tree.Nodes.Add(null, data.Item.Caption);
			Image cubeImg = this.GetImage(UltraPivotGrid.StockImages.Cube);
			root.LeftImages.Add(cubeImg);

			List<MetadataTreeItem> results = MdxDataSelector.GetSortedList(data.Children);
			this.PopulateTree(results, root.Nodes);

			root.Expanded = true;

			if (this.ShouldSerializeAppearance())
			{
				Color foreColor = this.Appearance.ForeColor;
				if (!foreColor.IsEmpty)
				{
					tree.Appearance.ForeColor = this.Appearance.ForeColor;
					cboCatalog.Appearance.ForeColor = this.Appearance.ForeColor;
					cboCube.Appearance.ForeColor = this.Appearance.ForeColor;
				}

				if (!this.appearanceHolder.Appearance.ForeColorDisabled.IsEmpty)
				{
					tree.Appearance.ForeColorDisabled = this.Appearance.ForeColorDisabled;
					cboCatalog.Appearance.ForeColorDisabled = this.Appearance.ForeColorDisabled;
					cboCube.Appearance.ForeColorDisabled = this.Appearance.ForeColorDisabled;
				}
			}

			// Make sure the tree repaints after the update.
			this.tree.Update();
		}

		/// <summary>
		/// KPI items are always skipped, and dimensions or measures are skipped when hidden, along
		/// with everything below them. Tag holds the OLAP element that drag start reads. Hierarchy,
		/// level and member nodes are not expanded, so a hierarchy appears as a leaf, its levels
		/// and members are never added, and the hierarchy itself can be dragged.
		/// </summary>
		private void PopulateTree(List<MetadataTreeItem> items, TreeNodesCollection nodes)
		{
			foreach (MetadataTreeItem item in items)
			{
				//Filter KPI's.
				if (MdxDataSelector.IsKpi(item.Type))
					continue;
				if (item.Type == MetadataTreeItemType.Dimension && !this.showDimensions)
					continue;
				if (item.Type == MetadataTreeItemType.Measure && !this.showMeasures)
					continue;

				UltraTreeNode node = nodes.Add(null, item.Caption);
				node.Tag = item.Item;

				Image imgToLoad = this.GetImage(item.Type);
				if (imgToLoad != null)
					node.LeftImages.Add(imgToLoad);

				if (item.Children != null && item.Children.Length > 0 && !IsHierarchy(item.Type) && !IsKpi(item.Type))
				{
					List<MetadataTreeItem> results = MdxDataSelector.GetSortedList(item.Children);
					this.PopulateTree(results, node.Nodes);
				}
			}
		}
		#endregion //UI populate methods

		#region Helper methods

		/// <summary>
		/// The array is allocated once. Each image is loaded the first time its ID is asked for and
		/// reused after that.
		/// </summary>
		private Image GetImage(UltraPivotGrid.StockImages imageID)
		{
			if (this.images == null)
			{
				Array arr = Enum.GetValues(typeof(UltraPivotGrid.StockImages));
				this.images = new Image[arr.Length];
			}

			int imgIndex = (int)imageID;
			if (this.images[imgIndex] == null)
			{
				this.images[imgIndex] = UltraPivotGrid.Images.GetImage(imageID);
			}

			return this.images[imgIndex];
		}

		/// <summary>
		/// Level and Member share the hierarchy image; any type without a case returns null, and
		/// PopulateTree then adds no image.
		/// </summary>
		private Image GetImage(MetadataTreeItemType itemType)
		{
			UltraPivotGrid.StockImages? stockImage = null;

			switch (itemType)
			{
				case MetadataTreeItemType.Cube:
					stockImage = UltraPivotGrid.StockImages.Cube;
					break;
				case MetadataTreeItemType.Folder:
					stockImage = UltraPivotGrid.StockImages.Folder;
					break;
				case MetadataTreeItemType.Hierarchy:
				case MetadataTreeItemType.Level:
				case MetadataTreeItemType.Member:
					stockImage = UltraPivotGrid.StockImages.Hierarchy;
					break;
				case MetadataTreeItemType.Measure:
					stockImage = UltraPivotGrid.StockImages.Measure;
					break;
				case MetadataTreeItemType.Dimension:
					stockImage = UltraPivotGrid.StockImages.Dimension;
					break;
			}

			if (stockImage == null)
				return null;

			return this.GetImage((UltraPivotGrid.StockImages)stockImage);
		}

		private static bool IsHierarchy(MetadataTreeItemType itemType)
		{
			switch (itemType)
			{
				case MetadataTreeItemType.Hierarchy:
				case MetadataTreeItemType.Level:
				case MetadataTreeItemType.Member:
					return true;
				default:
					return false;
			}
		}

		private static bool IsKpi(MetadataTreeItemType itemType)
		{
			switch (itemType)
			{
				case MetadataTreeItemType.KpiValue:
				case MetadataTreeItemType.KpiGoal:
				case MetadataTreeItemType.KpiStatus:
				case MetadataTreeItemType.KpiTrend:
				case MetadataTreeItemType.KpiWeight:
				case MetadataTreeItemType.KpiCurrentTimeMember:
				case MetadataTreeItemType.KpiParentKpiId:
					return true;
				default:
					return false;
			}
		}

		/// <summary>
		/// The array is copied, so sorting leaves the metadata tree's own order untouched; lists of
		/// zero or one item skip the sort.
		/// </summary>
		private static List<MetadataTreeItem> GetSortedList(MetadataTreeItem[] items)
		{
			List<MetadataTreeItem> results = new List<MetadataTreeItem>(items);

			if (results.Count > 1)
				results.Sort(new MetadataTreeItemComparer());

			return results;
		}

		/// <summary>
		/// The catalog combo's Left is used as the margin on every side. Example: a 200×300 control
		/// with Left 8 and a 21-pixel combo height places the combos at y 8 and 37 with width 184,
		/// and the tree at y 66 with height 300 − (66 + 8) = 226.
		/// </summary>
		private void ArrangeControls()
		{
			int gap = this.cboCatalog.Left;
			int fullWidth = this.Width - (gap * 2);

			this.cboCatalog.SetBounds(gap, gap, fullWidth, this.cboCatalog.Height);
			this.cboCube.SetBounds(gap, cboCatalog.Bottom + gap, fullWidth, this.cboCatalog.Height);

			int top = this.cboCube.Bottom + gap;

			this.tree.SetBounds(gap, top, fullWidth, this.Height - (top + gap));
		}

		#endregion //Helper methods

		#endregion

		#region ISupportTouchMetrics Members

		/// <summary>
		/// With a handle, the relayout is queued on the UI thread through BeginInvoke; without one,
		/// it waits for HandleCreated.
		/// </summary>
		void ISupportTouchMetrics.OnTouchProviderRegistrationChanged(ITouchProvider touchProvider, int touchProviderListVersion)
		{
			if (this.IsHandleCreated)
				this.BeginInvoke((MethodInvoker)(() =>
				{
					this.ArrangeControls();
				}));
			else
				this.HandleCreated += new EventHandler(MdxDataSelector_HandleCreated);
		}

		/// <summary>
		/// The handler removes itself, so the relayout runs once per subscription.
		/// </summary>
		void MdxDataSelector_HandleCreated(object sender, EventArgs e)
		{
			this.HandleCreated -= new EventHandler(MdxDataSelector_HandleCreated);
			this.ArrangeControls();
		}

		/// <summary>
		/// The same relayout as for a registration change, deferred in the same way.
		/// </summary>
		void ISupportTouchMetrics.OnTouchProviderStateChange(bool invalidate)
		{
			if (this.IsHandleCreated)
				this.BeginInvoke((MethodInvoker)(() =>
				{
					this.ArrangeControls();
				}));
			else
				this.HandleCreated += new EventHandler(MdxDataSelector_HandleCreated);
		}

		#endregion //ISupportTouchMetrics Members
	}
}
