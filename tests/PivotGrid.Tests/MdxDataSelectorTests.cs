/*
 * Tests the MdxDataSelector by putting it on a shown form through SelectorHost and driving it as a
 * user would. Each test builds a fresh model with Ui.Model and then waits for the selector's
 * asynchronous work by pumping messages until a condition holds. Connect waits until the cube
 * combo is enabled, and ChooseCube waits until the tree is enabled. Between them, the tests cover
 * catalog and cube listing, how the metadata tree is ordered and filtered, appearance, drag data,
 * and how errors and pending calls are handled.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Olap;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Mdx;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinPivotGrid;
using Xunit;

namespace PivotGrid.Tests
{
	public class MdxDataSelectorTests
	{
		/// <summary>
		/// These fields are filled by Ui.Model's out parameters in each test, so that Assert.Same
		/// can check the selector hands back the very same objects.
		/// </summary>
		private Catalog sales;
		private Cube orders;
		private Hierarchy category;

		[Fact]
		public void GivenADataSource_ListsTheCatalogs_SelectsTheFirst_AndListsItsCubes()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				host.Connect(dataSource);

				Assert.Equal(new[] { "Sales", "Stock" }, host.Catalogs.Items.Select(i => i.DisplayText));
				Assert.Same(sales, host.Catalogs.Value);
				Assert.Same(sales, dataSource.Catalog);
				Assert.Equal(new[] { "Orders", "Returns" }, host.Cubes.Items.Select(i => i.DisplayText));
				Assert.True(host.Catalogs.Enabled);
				// The tree stays disabled until a cube is chosen, because Connect only waits for
				// the cube combo.
				Assert.False(host.Tree.Enabled);
			}
		}

		[Fact]
		public void GivenASourceTheGridIsStillInitializing_ListsTheCatalogsOnceItIsDone()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				// Initialization is started before connecting, so the selector meets a source that
				// is still busy; Connect's wait on the cube combo covers its completion.
				dataSource.InitializeAsync(null);
				host.Connect(dataSource);

				Assert.Equal(new[] { "Sales", "Stock" }, host.Catalogs.Items.Select(i => i.DisplayText));
				Assert.Same(sales, dataSource.Catalog);
			}
		}

		[Fact]
		public void GivenASourceOnItsSecondCatalog_KeepsThatCatalog_AndListsItsCubes()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				dataSource.InitializeAsync(null);
				// Both waits are needed so the source is already on Stock when connected, and the
				// selector must keep that catalog rather than reset it to the first.
				Ui.PumpUntil(() => dataSource.IsInitialized);
				dataSource.SetCatalogAsync("Stock", false, null);
				Ui.PumpUntil(() => dataSource.Catalog != null);

				host.Connect(dataSource);

				Assert.Equal("Stock", ((Catalog)host.Catalogs.Value).Name);
				Assert.Equal(new[] { "Inventory" }, host.Cubes.Items.Select(i => i.DisplayText));
			}
		}

		[Fact]
		public void ChoosingACube_ShowsItsTree_MeasuresFirst_FoldersFirst_ThenByCaption_WithoutKpis()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				host.Connect(dataSource);
				host.ChooseCube(0);

				Assert.Equal(new[] { "Orders" }, Ui.Texts(host.Tree.Nodes));
				var root = host.Tree.Nodes[0];
				Assert.True(root.Expanded);
				// The model lists Product, Date, Measures; the tree must put Measures first and
				// then order the dimensions by caption.
				Assert.Equal(new[] { "Measures", "Date", "Product" }, Ui.Texts(root.Nodes));
				// The model holds Quantity, the Money folder, Cost and the Margin KPI; the folder
				// comes first, then Cost and Quantity by caption, and the KPI is dropped.
				Assert.Equal(new[] { "Money", "Cost", "Quantity" }, Ui.Texts(Ui.Node(root.Nodes, "Measures").Nodes));
				var product = Ui.Node(root.Nodes, "Product");
				Assert.Equal(new[] { "Groups", "Product Name" }, Ui.Texts(product.Nodes));
				// The tree node's Tag holds the model's own hierarchy object.
				Assert.Same(category, Ui.Node(product.Nodes, "Groups").Nodes[0].Tag);
				Assert.Single(product.LeftImages);
			}
		}

		[Fact]
		public void ShowFlagsOff_LeaveMeasuresOrDimensionsOut_AndRebuildTheTree()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				host.Connect(dataSource);
				host.ChooseCube(0);

				// Changing a show flag rebuilds the tree at once, without choosing the cube again.
				host.Selector.ShowMeasures = false;
				Assert.Equal(new[] { "Date", "Product" }, Ui.Texts(host.Tree.Nodes[0].Nodes));

				host.Selector.ShowDimensions = false;
				host.Selector.ShowMeasures = true;
				Assert.Equal(new[] { "Measures" }, Ui.Texts(host.Tree.Nodes[0].Nodes));
			}
		}

		[Fact]
		public void InitializedByTheGrid_TheFirstTreeAlreadyFollowsTheShowFlags()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			using (UltraPivotGrid grid = new UltraPivotGrid { DataSource = dataSource })
			{
				// The flag is passed at initialization, so the first tree is built without
				// dimensions.
				host.Selector.Initialize(grid, dataSource, showDimensions: false);
				Ui.PumpUntil(() => host.Cubes.Enabled);
				host.ChooseCube(0);

				Assert.False(host.Selector.ShowDimensions);
				Assert.Equal(new[] { "Measures" }, Ui.Texts(host.Tree.Nodes[0].Nodes));
			}
		}

		[Fact]
		public void ASetAppearance_PaintsThePanel_AndItsForeColourReachesTheTreeAndCombos()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				// This is the panel's colour before any appearance is set.
				Assert.Equal(SystemColors.Control, host.Panel.BackColor);

				host.Selector.Appearance.BackColor = Color.LightYellow;
				host.Selector.Appearance.ForeColor = Color.DarkRed;
				Assert.Equal(Color.LightYellow, host.Panel.BackColor);

				host.Connect(dataSource);
				host.ChooseCube(0);

				// The fore colour was set before connecting, yet it still reaches the controls
				// filled later.
				Assert.Equal(Color.DarkRed, host.Tree.Appearance.ForeColor);
				Assert.Equal(Color.DarkRed, host.Tree.ForeColor);
				Assert.Equal(Color.DarkRed, host.Catalogs.Appearance.ForeColor);
				Assert.Equal(Color.DarkRed, host.Cubes.Appearance.ForeColor);
			}
		}

		[Fact]
		public void DraggingAHierarchy_CarriesItWithTheDataSourcesID_ButAFolderStartsNoDrag()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				host.Connect(dataSource);
				host.ChooseCube(0);
				var product = Ui.Node(host.Tree.Nodes[0].Nodes, "Product");
				product.Expanded = true;
				var groups = Ui.Node(product.Nodes, "Groups");
				groups.Expanded = true;
				// Pumping lets the expansions lay out the nodes before DragNode reads their
				// bounds.
				Ui.Pump();

				var wrapper = Assert.IsType<PivotGridDropAreaBase.DragWrapper>(Ui.DragNode(host.Tree, groups.Nodes[0]));
				Assert.Same(category, wrapper.Element);
				Assert.Equal(OlapDataSourceID.Create(dataSource), wrapper.DataSourceID);
				// A different source yields a different ID, so the ID identifies this particular
				// source.
				Assert.NotEqual(OlapDataSourceID.Create(new MdxDataSource()), wrapper.DataSourceID);

				Assert.Null(Ui.DragNode(host.Tree, groups));
			}
		}

		[Fact]
		public void ADataSourceError_EndsThePendingCall_AndLeavesTheControlsDisabled()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				host.Connect(dataSource);
				// Orders is removed after the cubes are listed, so choosing index 0 makes the data
				// source's call fail.
				sales.Cubes.Remove(orders);

				host.Cubes.SelectedIndex = 0;
				// The AppStarting cursor marks the pending call, and the return to Default marks
				// its end.
				Assert.Same(Cursors.AppStarting, host.Selector.Cursor);
				Ui.PumpUntil(() => host.Selector.Cursor == Cursors.Default);

				Assert.False(host.Cubes.Enabled);
				Assert.False(host.Tree.Enabled);
				Assert.Equal(0, host.Tree.Nodes.Count);
				host.Selector.DataSource = null;
			}
		}

		[Fact]
		public void SettingDataSourceWhileACallIsPending_Throws()
		{
			MdxDataSource dataSource = Ui.Model(out sales, out orders, out category);
			using (SelectorHost host = new SelectorHost())
			{
				// There is no pumping here, so the connect call is still pending when the next
				// assignment comes.
				host.Selector.DataSource = dataSource;

				Assert.Throws<CannotModifyObjectException>(() => host.Selector.DataSource = new MdxDataSource());
				Assert.Same(dataSource, host.Selector.DataSource);
			}
		}
	}
}
