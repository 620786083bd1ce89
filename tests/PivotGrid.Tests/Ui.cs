using System;
using System.Drawing;
using System.Linq;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Mdx;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinPivotGrid;
using Infragistics.Win.UltraWinPivotGrid.DataSelector;
using Infragistics.Win.UltraWinTree;
using Xunit;

// One UI at a time: every test drives windows on its own thread.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace PivotGrid.Tests
{
	/// <summary>A shown form holding a data selector, with its combos, tree and panel.</summary>
	sealed class SelectorHost : IDisposable
	{
		public readonly Form Form = new Form { StartPosition = FormStartPosition.Manual, Location = new Point(0, 0), ClientSize = new Size(220, 320) };
		public readonly MdxDataSelector Selector = new MdxDataSelector { Location = new Point(10, 10) };

		public SelectorHost()
		{
			this.Form.Controls.Add(this.Selector);
			this.Form.Show();
			Ui.Pump();
		}

		public UltraComboEditor Catalogs { get { return (UltraComboEditor)this.Selector.Controls.Find("cboCatalog", true).Single(); } }
		public UltraComboEditor Cubes { get { return (UltraComboEditor)this.Selector.Controls.Find("cboCube", true).Single(); } }
		public UltraTree Tree { get { return (UltraTree)this.Selector.Controls.Find("tree", true).Single(); } }
		public Control Panel { get { return this.Selector.Controls[0]; } }

		/// <summary>Connects the data source and waits until the first catalog's cubes are listed.</summary>
		public void Connect(MdxDataSource dataSource)
		{
			this.Selector.DataSource = dataSource;
			Ui.PumpUntil(() => this.Cubes.Enabled);
		}

		/// <summary>Chooses a cube as a user would and waits until its tree is shown.</summary>
		public void ChooseCube(int index)
		{
			this.Cubes.SelectedIndex = index;
			Ui.PumpUntil(() => this.Tree.Enabled);
		}

		public void Dispose()
		{
			this.Form.Dispose();
		}
	}

	static class Ui
	{
		public static void Pump()
		{
			for (int i = 0; i < 5; i++)
			{
				Application.DoEvents();
				Thread.Sleep(5);
			}
		}

		public static void PumpUntil(Func<bool> done)
		{
			DateTime deadline = DateTime.Now.AddSeconds(10);
			while (!done())
			{
				Assert.True(DateTime.Now < deadline, "timed out waiting for the UI");
				Application.DoEvents();
				Thread.Sleep(5);
			}
		}

		public static string[] Texts(TreeNodesCollection nodes)
		{
			return nodes.Select(n => n.Text).ToArray();
		}

		public static UltraTreeNode Node(TreeNodesCollection nodes, string text)
		{
			return nodes.Single(n => n.Text == text);
		}

		/// <summary>
		/// Two catalogs. Sales holds Orders (a KPI, folders, measures, dimensions and hierarchies, out
		/// of order) and Returns; Stock holds Inventory.
		/// </summary>
		public static MdxDataSource Model(out Catalog sales, out Cube orders, out Hierarchy category)
		{
			category = new Hierarchy("Category");
			orders = new Cube("Orders", "Orders",
				new MetadataTreeItem(MetadataTreeItemType.Dimension, "Product", new Dimension("Product"),
					new MetadataTreeItem(MetadataTreeItemType.Hierarchy, "Product Name", new Hierarchy("Product Name")),
					new MetadataTreeItem(MetadataTreeItemType.Folder, "Groups", null,
						new MetadataTreeItem(MetadataTreeItemType.Hierarchy, "Category", category))),
				new MetadataTreeItem(MetadataTreeItemType.Dimension, "Date", new Dimension("Date"),
					new MetadataTreeItem(MetadataTreeItemType.Hierarchy, "Year", new Hierarchy("Year"))),
				new MetadataTreeItem(MetadataTreeItemType.Measure, "Measures", null,
					new MetadataTreeItem(MetadataTreeItemType.Measure, "Quantity", new Measure("Quantity")),
					new MetadataTreeItem(MetadataTreeItemType.Folder, "Money", null,
						new MetadataTreeItem(MetadataTreeItemType.Measure, "Amount", new Measure("Amount"))),
					new MetadataTreeItem(MetadataTreeItemType.Measure, "Cost", new Measure("Cost")),
					new MetadataTreeItem(MetadataTreeItemType.KpiValue, "Margin", null)));
			sales = new Catalog("Sales", "Sales", orders, new Cube("Returns", "Returns"));
			return new MdxDataSource(sales, new Catalog("Stock", "Stock", new Cube("Inventory", "Inventory")));
		}

		/// <summary>
		/// Drags a node with the real mouse (the X server's test extension): presses on it and moves
		/// until the tree's drag start has been handled. The tree itself takes drops, so the data a
		/// drag carries is read as it enters; then the drag is cancelled. Returns that data, or null
		/// when no drag began.
		/// </summary>
		public static object DragNode(UltraTree tree, UltraTreeNode node)
		{
			bool handled = false, entered = false;
			object data = null;
			EventHandler started = (s, e) => handled = true;
			DragEventHandler enter = (s, e) => { entered = true; data = e.Data.GetData(typeof(PivotGridDropAreaBase.DragWrapper)); };
			QueryContinueDragEventHandler query = (s, e) => { if (entered) e.Action = DragAction.Cancel; };

			tree.AllowDrop = true;
			tree.SelectionDragStart += started;
			tree.DragEnter += enter;
			tree.QueryContinueDrag += query;

			Point at = tree.PointToScreen(new Point(node.Bounds.X + 5, node.Bounds.Y + node.Bounds.Height / 2));
			Thread mouse = new Thread(() => X11.PressAndMove(at, () => handled));
			mouse.Start();
			PumpUntil(() => handled);
			mouse.Join();

			tree.SelectionDragStart -= started;
			tree.DragEnter -= enter;
			tree.QueryContinueDrag -= query;
			return data;
		}
	}

	static class X11
	{
		[DllImport("libX11.so.6")] static extern IntPtr XOpenDisplay(IntPtr name);
		[DllImport("libX11.so.6")] static extern int XCloseDisplay(IntPtr display);
		[DllImport("libX11.so.6")] static extern int XFlush(IntPtr display);
		[DllImport("libXtst.so.6")] static extern int XTestFakeMotionEvent(IntPtr display, int screen, int x, int y, ulong delay);
		[DllImport("libXtst.so.6")] static extern int XTestFakeButtonEvent(IntPtr display, uint button, bool isPress, ulong delay);

		/// <summary>Presses the left button at a point, then keeps moving a little until done, and releases.</summary>
		public static void PressAndMove(Point at, Func<bool> done)
		{
			IntPtr display = XOpenDisplay(IntPtr.Zero);
			XTestFakeMotionEvent(display, -1, at.X, at.Y, 0);
			XTestFakeButtonEvent(display, 1, true, 0);
			for (int i = 0; i < 200 && !done(); i++)
			{
				XTestFakeMotionEvent(display, -1, at.X + 12 + i % 2, at.Y + 4, 0);
				XFlush(display);
				Thread.Sleep(30);
			}
			XTestFakeButtonEvent(display, 1, false, 0);
			XFlush(display);
			XCloseDisplay(display);
		}
	}
}
