// Stand-in: the grid's drop areas and their items, which no file of the part holds. Compiled into
// the part's own assembly. They keep only their state, default image and appearances, and the
// wrapper a drag onto them carries.
using System.Drawing;
using Infragistics.Olap;
using Infragistics.Olap.Core;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>An area of the grid that hierarchies and measures are dropped on.</summary>
	public class PivotGridDropAreaBase
	{
		private AppearanceSetBase appearance, itemAppearance, scrollButtonAppearance, removeItemButtonAppearance;

		public UIStates State { get; set; }
		public Image DefaultImage { get; set; }

		public AppearanceSetBase Appearance { get { return AppearanceSetBase.Get(ref this.appearance); } }
		public AppearanceSetBase ItemAppearance { get { return AppearanceSetBase.Get(ref this.itemAppearance); } }
		public AppearanceSetBase ScrollButtonAppearance { get { return AppearanceSetBase.Get(ref this.scrollButtonAppearance); } }
		public AppearanceSetBase RemoveItemButtonAppearance { get { return AppearanceSetBase.Get(ref this.removeItemButtonAppearance); } }
		public bool ShouldSerializeAppearance() { return AppearanceSetBase.IsSet(this.appearance); }
		public bool ShouldSerializeItemAppearance() { return AppearanceSetBase.IsSet(this.itemAppearance); }
		public bool ShouldSerializeScrollButtonAppearance() { return AppearanceSetBase.IsSet(this.scrollButtonAppearance); }
		public bool ShouldSerializeRemoveItemButtonAppearance() { return AppearanceSetBase.IsSet(this.removeItemButtonAppearance); }

		/// <summary>What a drag towards a drop area carries: the element and its data source's ID.</summary>
		public class DragWrapper
		{
			public DragWrapper(ICoreOlapElement element, OlapDataSourceID dataSourceID)
			{
				this.Element = element;
				this.DataSourceID = dataSourceID;
			}

			public ICoreOlapElement Element { get; private set; }
			public OlapDataSourceID DataSourceID { get; private set; }
		}
	}

	/// <summary>A drop area whose items can be filtered.</summary>
	public class PivotGridFilterableDropAreaBase : PivotGridDropAreaBase
	{
		private AppearanceSetBase filterButtonAppearance;

		public AppearanceSetBase FilterButtonAppearance { get { return AppearanceSetBase.Get(ref this.filterButtonAppearance); } }
		public bool ShouldSerializeFilterButtonAppearance() { return AppearanceSetBase.IsSet(this.filterButtonAppearance); }
	}

	/// <summary>An item dropped on a drop area.</summary>
	public class PivotGridDropAreaItem
	{
		private AppearanceSetBase appearance, removeButtonAppearance;

		public PivotGridDropAreaItem(PivotGridDropAreaBase dropArea)
		{
			this.DropArea = dropArea;
		}

		public PivotGridDropAreaBase DropArea { get; private set; }
		public AppearanceSetBase Appearance { get { return AppearanceSetBase.Get(ref this.appearance); } }
		public AppearanceSetBase RemoveButtonAppearance { get { return AppearanceSetBase.Get(ref this.removeButtonAppearance); } }
		public bool ShouldSerializeAppearance() { return AppearanceSetBase.IsSet(this.appearance); }
		public bool ShouldSerializeRemoveButtonAppearance() { return AppearanceSetBase.IsSet(this.removeButtonAppearance); }
	}

	/// <summary>An item of a filterable drop area, with a filter button.</summary>
	public class PivotGridDropAreaFilterableItem : PivotGridDropAreaItem
	{
		private AppearanceSetBase filterButtonAppearance;

		public PivotGridDropAreaFilterableItem(PivotGridFilterableDropAreaBase dropArea)
			: base(dropArea)
		{
		}

		public AppearanceSetBase FilterButtonAppearance { get { return AppearanceSetBase.Get(ref this.filterButtonAppearance); } }
		public bool ShouldSerializeFilterButtonAppearance() { return AppearanceSetBase.IsSet(this.filterButtonAppearance); }
	}
}
