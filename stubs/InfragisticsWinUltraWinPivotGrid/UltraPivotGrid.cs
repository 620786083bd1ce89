// Stand-in: the pivot grid control itself, which no file of the part holds (the part has only its
// data selector and appearance manager). Compiled into the part's own assembly, since
// AppearanceManager is internal. It is not a pivot grid: it keeps the settings and appearances
// that the appearance manager and the data selector read, and makes the appearance manager. Its
// stock images are blank placeholders.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Olap;
using Infragistics.Olap.Mdx;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UltraWinPivotGrid.Internal;

namespace Infragistics.Win.UltraWinPivotGrid
{
	public enum RowHeaderLayout { Standard, Stacked }

	/// <summary>The grid's view of its data: the data source it shows.</summary>
	public class PivotGridDataView
	{
		public object DataSource { get; internal set; }
	}

	public class UltraPivotGrid : Control
	{
		public enum StockImages { Cube, Folder, Hierarchy, Measure, Dimension }

		/// <summary>The grid's stock images, each a new blank 16 x 16 placeholder the caller owns.</summary>
		public static class Images
		{
			public static Image GetImage(StockImages image)
			{
				return new Bitmap(16, 16);
			}
		}

		private readonly AppearanceHolder appearance = new AppearanceHolder();
		private readonly AppearanceHolder filterSelectorAppearance = new AppearanceHolder();
		private AppearanceSetBase cellAppearance, columnHeaderAppearance, rowHeaderAppearance, dropAreaAppearance,
			dropAreaItemAppearance, filterSelectorButtonAppearance;
		internal readonly Dictionary<Point, PivotGridCell> Cells = new Dictionary<Point, PivotGridCell>();

		public UltraPivotGrid()
		{
			this.AppearanceManager = new AppearanceManager(this);
			this.DataView = new PivotGridDataView();
			this.Columns = new PivotGridItemsCollection<PivotGridColumn>();
			this.Rows = new PivotGridItemsCollection<PivotGridRow>();
			this.ApplyUpdatingAppearances = true;
			this.ShowBusyIndicator = true;
		}

		internal AppearanceManager AppearanceManager { get; private set; }

		/// <summary>The grid's styling; null while no style library is loaded.</summary>
		public ComponentRole ComponentRole { get; set; }

		public OlapDataSource DataSource
		{
			get { return this.DataView.DataSource as OlapDataSource; }
			set { this.DataView.DataSource = value; }
		}

		public PivotGridDataView DataView { get; private set; }

		/// <summary>Set while the data source works out a new result for the grid.</summary>
		public bool IsDataSourceUpdating { get; set; }

		public bool IsDataSourceInitializing
		{
			get { return this.DataSource != null && this.DataSource.IsInitializing; }
		}

		public bool ShowBusyIndicator { get; set; }
		public bool ApplyUpdatingAppearances { get; set; }
		public RowHeaderLayout RowHeaderLayout { get; set; }
		public PivotGridItemsCollection<PivotGridColumn> Columns { get; private set; }
		public PivotGridItemsCollection<PivotGridRow> Rows { get; private set; }

		public AppearanceBase Appearance { get { return this.appearance.Appearance; } }
		public AppearanceBase FilterSelectorAppearance { get { return this.filterSelectorAppearance.Appearance; } }
		public AppearanceSetBase CellAppearance { get { return AppearanceSetBase.Get(ref this.cellAppearance); } }
		public AppearanceSetBase ColumnHeaderAppearance { get { return AppearanceSetBase.Get(ref this.columnHeaderAppearance); } }
		public AppearanceSetBase RowHeaderAppearance { get { return AppearanceSetBase.Get(ref this.rowHeaderAppearance); } }
		public AppearanceSetBase DropAreaAppearance { get { return AppearanceSetBase.Get(ref this.dropAreaAppearance); } }
		public AppearanceSetBase DropAreaItemAppearance { get { return AppearanceSetBase.Get(ref this.dropAreaItemAppearance); } }
		public AppearanceSetBase FilterSelectorButtonAppearance { get { return AppearanceSetBase.Get(ref this.filterSelectorButtonAppearance); } }

		public bool ShouldSerializeAppearance() { return this.appearance.ShouldSerialize(); }
		public bool ShouldSerializeFilterSelectorAppearance() { return this.filterSelectorAppearance.ShouldSerialize(); }
		public bool ShouldSerializeCellAppearance() { return AppearanceSetBase.IsSet(this.cellAppearance); }
		public bool ShouldSerializeColumnHeaderAppearance() { return AppearanceSetBase.IsSet(this.columnHeaderAppearance); }
		public bool ShouldSerializeRowHeaderAppearance() { return AppearanceSetBase.IsSet(this.rowHeaderAppearance); }
		public bool ShouldSerializeDropAreaAppearance() { return AppearanceSetBase.IsSet(this.dropAreaAppearance); }
		public bool ShouldSerializeDropAreaItemAppearance() { return AppearanceSetBase.IsSet(this.dropAreaItemAppearance); }
		public bool ShouldSerializeFilterSelectorButtonAppearance() { return AppearanceSetBase.IsSet(this.filterSelectorButtonAppearance); }

		protected override void Dispose(bool disposing)
		{
			if (disposing && this.AppearanceManager != null)
				this.AppearanceManager.Dispose();

			base.Dispose(disposing);
		}
	}
}
