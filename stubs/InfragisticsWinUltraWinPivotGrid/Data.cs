// Stand-in: the grid's cells, rows and columns, which no file of the part holds. Compiled into the
// part's own assembly. They keep only their appearances and, for a cell, its state.
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Win.UltraWinPivotGrid.Data
{
	/// <summary>The rows or columns of a grid by index, each made on request.</summary>
	public class PivotGridItemsCollection<T> where T : class, new()
	{
		private readonly Dictionary<int, T> items = new Dictionary<int, T>();

		public T this[int index, bool create]
		{
			get
			{
				T item;
				if (!this.items.TryGetValue(index, out item) && create)
					this.items[index] = item = new T();
				return item;
			}
		}
	}

	public class PivotGridCell
	{
		private AppearanceSetBase appearance;

		public CellStates State { get; set; }
		public AppearanceSetBase Appearance { get { return AppearanceSetBase.Get(ref this.appearance); } }
		public bool ShouldSerializeAppearance() { return AppearanceSetBase.IsSet(this.appearance); }

		public static PivotGridCell GetCell(UltraPivotGrid grid, int rowIndex, int columnIndex, bool create)
		{
			PivotGridCell cell;
			Point key = new Point(columnIndex, rowIndex);
			if (!grid.Cells.TryGetValue(key, out cell) && create)
				grid.Cells[key] = cell = new PivotGridCell();
			return cell;
		}

		/// <summary>The cell's own state, and Updating while the grid's data source updates.</summary>
		public static CellStates GetCellState(UltraPivotGrid grid, int rowIndex, int columnIndex)
		{
			PivotGridCell cell = GetCell(grid, rowIndex, columnIndex, false);
			CellStates state = cell != null ? cell.State : CellStates.Normal;
			return grid.IsDataSourceUpdating ? state | CellStates.Updating : state;
		}
	}

	public class PivotGridColumn
	{
		private AppearanceSetBase cellAppearance, headerAppearance;

		public AppearanceSetBase CellAppearance { get { return AppearanceSetBase.Get(ref this.cellAppearance); } }
		public AppearanceSetBase HeaderAppearance { get { return AppearanceSetBase.Get(ref this.headerAppearance); } }
		public bool ShouldSerializeCellAppearance() { return AppearanceSetBase.IsSet(this.cellAppearance); }
		public bool ShouldSerializeHeaderAppearance() { return AppearanceSetBase.IsSet(this.headerAppearance); }

		public static PivotGridColumn GetColumn(UltraPivotGrid grid, int columnIndex, bool create)
		{
			return grid.Columns[columnIndex, create];
		}
	}

	public class PivotGridRow
	{
		private AppearanceSetBase cellAppearance, headerAppearance;

		public AppearanceSetBase CellAppearance { get { return AppearanceSetBase.Get(ref this.cellAppearance); } }
		public AppearanceSetBase HeaderAppearance { get { return AppearanceSetBase.Get(ref this.headerAppearance); } }
		public bool ShouldSerializeCellAppearance() { return AppearanceSetBase.IsSet(this.cellAppearance); }
		public bool ShouldSerializeHeaderAppearance() { return AppearanceSetBase.IsSet(this.headerAppearance); }

		public static PivotGridRow GetRow(UltraPivotGrid grid, int rowIndex, bool create)
		{
			return grid.Rows[rowIndex, create];
		}
	}
}
