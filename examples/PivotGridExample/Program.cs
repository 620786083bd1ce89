/*
 * Builds a fixed tree of catalogs, cubes, dimensions, hierarchies and measures, gives it to a data
 * selector docked on the left of a form, and shows in a label what is dragged onto it. The four
 * helpers at the end each wrap a node in a MetadataTreeItem of the matching type, so the nested
 * calls in Main read as the tree itself. A drop is accepted only as a
 * PivotGridDropAreaBase.DragWrapper, which supplies the element's caption and its data source ID.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Mdx;
using Infragistics.Win.UltraWinPivotGrid;
using Infragistics.Win.UltraWinPivotGrid.DataSelector;

namespace PivotGridExample
{
	/// <summary>
	/// A data selector on a stand-in MDX data source with two catalogs. Pick a catalog and a cube,
	/// then drag a hierarchy or a measure onto the box on the right.
	/// </summary>
	static class Program
	{
		/// <summary>
		/// Drag and drop in Windows Forms needs the single-threaded apartment.
		/// </summary>
		[STAThread]
		static void Main()
		{
			Application.EnableVisualStyles();

			MdxDataSource dataSource = new MdxDataSource(
				new Catalog("Sales", "Sales",
					new Cube("Orders", "Orders",
						Measures(Measure("Amount"), Measure("Quantity")),
						Dimension("Product", Hierarchy("Category"), Hierarchy("Name")),
						Dimension("Date", Hierarchy("Year"), Hierarchy("Month"))),
					new Cube("Returns", "Returns",
						Measures(Measure("Returned Quantity")),
						Dimension("Reason", Hierarchy("Reason")))),
				new Catalog("Stock", "Stock",
					new Cube("Inventory", "Inventory",
						Measures(Measure("On Hand"), Measure("Reorder Level")),
						Dimension("Warehouse", Hierarchy("City")))));

			Form form = new Form { Text = "Pivot grid data selector", ClientSize = new Size(460, 320) };
			MdxDataSelector selector = new MdxDataSelector { Dock = DockStyle.Left, DataSource = dataSource };
			selector.Appearance.BackColor = Color.AliceBlue;

			Label dropBox = new Label { Dock = DockStyle.Fill, AllowDrop = true, TextAlign = ContentAlignment.MiddleCenter, Text = "Drag a hierarchy or a measure here" };
			// Any data other than a DragWrapper gets None, so DragDrop never fires for it and the
			// cast below only ever meets wrappers.
			dropBox.DragEnter += (sender, e) => e.Effect = e.Data.GetDataPresent(typeof(PivotGridDropAreaBase.DragWrapper)) ? DragDropEffects.Move : DragDropEffects.None;
			dropBox.DragDrop += (sender, e) =>
			{
				PivotGridDropAreaBase.DragWrapper dropped = (PivotGridDropAreaBase.DragWrapper)e.Data.GetData(typeof(PivotGridDropAreaBase.DragWrapper));
				dropBox.Text = "Dropped: " + dropped.Element.Caption + Environment.NewLine + "from data source " + dropped.DataSourceID;
			};

			// The Fill label is added before the selector so that it docks last and takes only the
			// space the left-docked selector leaves.
			form.Controls.Add(dropBox);
			form.Controls.Add(selector);
			Application.Run(form);
		}

		static MetadataTreeItem Measures(params MetadataTreeItem[] measures)
		{
			// The group node has no object of its own (null) and holds the measures as its
			// children.
			return new MetadataTreeItem(MetadataTreeItemType.Measure, "Measures", null, measures);
		}

		static MetadataTreeItem Measure(string caption)
		{
			return new MetadataTreeItem(MetadataTreeItemType.Measure, caption, new Measure(caption));
		}

		static MetadataTreeItem Dimension(string caption, params MetadataTreeItem[] hierarchies)
		{
			return new MetadataTreeItem(MetadataTreeItemType.Dimension, caption, new Dimension(caption), hierarchies);
		}

		static MetadataTreeItem Hierarchy(string caption)
		{
			return new MetadataTreeItem(MetadataTreeItemType.Hierarchy, caption, new Hierarchy(caption));
		}
	}
}
