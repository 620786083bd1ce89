/*
 * Tests how AppearanceManager resolves the appearance of each part of a pivot grid: the control,
 * cells, headers, drop areas with their items and buttons, indicators and the filter selector.
 * Each test sets colours on some mix of the grid, its rows and columns, a drop area and an item.
 * It then resolves through a manager call, usually wrapped by Resolve, asking for a set of
 * property flags, and checks which source won each property. Together they fix the priority: the
 * most specific appearance first, then broader ones, role settings as the resolution order allows,
 * and finally per-state defaults. xUnit builds a new instance for each test, so grid, manager,
 * drop area and item start fresh; Dispose frees the grid.
 */
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Olap.Mdx;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Xunit;

namespace PivotGrid.Tests
{
	public class AppearanceManagerTests : System.IDisposable
	{
		/// <summary>
		/// Matches the ref signature of the manager's resolvers so lambdas can wrap them; lambdas
		/// with ref parameters must spell out their parameter types, as every call below does.
		/// </summary>
		delegate void Resolver(ref AppearanceData appearance, ref AppearancePropFlags flags);

		/// <summary>
		/// The three colour flags most tests ask for; Layout below adds text alignment and trimming
		/// for parts that place text.
		/// </summary>
		const AppearancePropFlags Colors = AppearancePropFlags.ForeColor | AppearancePropFlags.BackColor | AppearancePropFlags.BorderColor;
		const AppearancePropFlags Layout = AppearancePropFlags.TextHAlign | AppearancePropFlags.TextVAlign | AppearancePropFlags.TextTrimming;
		/// <summary>
		/// Default colours the resolvers are expected to produce: Selected for selected cells, hot
		/// filter buttons and pressed selector buttons; HasSelectedCell for row headers with a
		/// selected cell, hot scroll buttons and pressed selector borders.
		/// </summary>
		static readonly Color Selected = Color.FromArgb(173, 214, 255);
		static readonly Color HasSelectedCell = Color.FromArgb(255, 220, 97);

		readonly UltraPivotGrid grid = new UltraPivotGrid();
		readonly AppearanceManager manager;
		readonly PivotGridFilterableDropAreaBase dropArea = new PivotGridFilterableDropAreaBase();
		/// <summary>
		/// Built over dropArea in the constructor, so appearances set on dropArea can reach this
		/// item's resolution.
		/// </summary>
		readonly PivotGridDropAreaFilterableItem item;

		public AppearanceManagerTests()
		{
			this.manager = new AppearanceManager(this.grid);
			this.item = new PivotGridDropAreaFilterableItem(this.dropArea);
		}

		public void Dispose()
		{
			this.grid.Dispose();
		}

		/// <summary>
		/// The flags go in by value, so whatever the resolver clears stays inside; only the
		/// appearance comes back. Tests that check leftover flags call the manager directly
		/// instead.
		/// </summary>
		static AppearanceData Resolve(AppearancePropFlags flags, Resolver resolve)
		{
			AppearanceData appearance = new AppearanceData();
			resolve(ref appearance, ref flags);
			return appearance;
		}

		[Fact]
		public void ControlAppearance_MergesTheGridsAppearance_ThenSystemDefaults()
		{
			this.grid.Appearance.BackColor = Color.LightYellow;
			// Asking for fonts and cursor as well lets the final assertion show that every
			// requested flag gets filled and cleared, leaving zero.
			AppearancePropFlags flags = Colors | AppearancePropFlags.Cursor | AppearancePropFlags.GeneralFontData;
			AppearanceData appearance = new AppearanceData();

			this.manager.ResolveControlAppearance(ref appearance, ref flags);

			Assert.Equal(Color.LightYellow, appearance.BackColor);
			Assert.Equal(SystemColors.ControlText, appearance.ForeColor);
			Assert.Equal(SystemColors.ControlDark, appearance.BorderColor);
			Assert.Same(Cursors.Default, appearance.Cursor);
			Assert.Equal(this.grid.Font.Name, appearance.FontData.Name);
			Assert.Equal(DefaultableBoolean.False, appearance.FontData.Bold);
			Assert.Equal((AppearancePropFlags)0, flags);
		}

		[Fact]
		public void ControlForeColor_IsTheDisabledColourWhenDisabled_DefaultedOnlyWhenAsked()
		{
			this.grid.Appearance.ForeColor = Color.DarkRed;
			// Enabled: the grid's own ForeColor comes back. Disabled: nothing comes back unless
			// true asks for the default, GrayText.
			Assert.Equal(Color.DarkRed, this.manager.GetControlForeColor());

			this.grid.Enabled = false;
			Assert.True(this.manager.GetControlForeColor().IsEmpty);
			Assert.Equal(SystemColors.GrayText, this.manager.GetControlForeColor(true));
		}

		/// <summary>
		/// Default: the grid's LightYellow beats the role's Green, and the role fills only the
		/// unset ForeColor. StyleThenControl: the role's Green wins. ControlOnly: the role is
		/// ignored, so ForeColor falls to defaults.
		/// </summary>
		[Theory]
		[InlineData(ResolutionOrder.Default, "LightYellow", "Blue")]
		[InlineData(ResolutionOrder.StyleThenControl, "Green", "Blue")]
		[InlineData(ResolutionOrder.ControlOnly, "LightYellow", "")]
		public void RoleBefore_ControlAppearance_RoleAfter_ThenDefaults(ResolutionOrder order, string back, string fore)
		{
			this.grid.ComponentRole = new ComponentRole(order);
			UIRole role = this.grid.ComponentRole.GetRole("PivotGrid");
			role[RoleState.Normal].BackColor = Color.Green;
			role[RoleState.Normal].ForeColor = Color.Blue;
			this.grid.Appearance.BackColor = Color.LightYellow;
			this.grid.DropAreaAppearance[State.Normal].BackColor = Color.LightYellow;

			AppearanceData control = Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveControlAppearance(ref a, ref f));
			AppearanceData area = Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveDropAreaAppearance(ref a, ref f, null, role));

			// An empty fore marks the ControlOnly case, where the control should fall back to
			// ControlText and the drop area to its own default colour.
			Color expectedFore = fore == "" ? SystemColors.ControlText : Color.FromName(fore);
			Assert.Equal(Color.FromName(back), control.BackColor);
			Assert.Equal(expectedFore, control.ForeColor);
			Assert.Equal(SystemColors.ControlDark, control.BorderColor);
			Assert.Equal(Color.FromName(back), area.BackColor);
			Assert.Equal(fore == "" ? Color.FromArgb(0, 43, 85) : expectedFore, area.ForeColor);
		}

		[Fact]
		public void StatesResolveInOrder_UpdatingPressedHotTrackingBeforeNormal()
		{
			AppearanceSetBase set = this.grid.FilterSelectorButtonAppearance;
			set[State.Normal].ForeColor = Color.Black;
			set[State.HotTrackingDirect].ForeColor = Color.Blue;
			set[State.Pressed].ForeColor = Color.Red;
			set[State.Updating].ForeColor = Color.Gray;
			// Resolves only the filter selector button's ForeColor for one combination of state
			// flags.
			Color Fore(UIStates state) => Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveFilterSelectorButtonAppearance(ref a, ref f, this.item, state, null)).ForeColor;

			Assert.Equal(Color.Black, Fore(UIStates.Normal));
			Assert.Equal(Color.Blue, Fore(UIStates.HotTrackingDirect));
			// With several states at once, the more specific state's appearance wins: Pressed over
			// HotTrackingDirect, then Updating over both while ApplyUpdatingAppearances is on;
			// turned off, Updating is skipped and Pressed's Red returns.
			Assert.Equal(Color.Red, Fore(UIStates.HotTrackingDirect | UIStates.Pressed));
			Assert.Equal(Color.Gray, Fore(UIStates.HotTrackingDirect | UIStates.Pressed | UIStates.Updating));
			this.grid.ApplyUpdatingAppearances = false;
			Assert.Equal(Color.Red, Fore(UIStates.HotTrackingDirect | UIStates.Pressed | UIStates.Updating));

			// A state's default colour comes before a less specific state's appearance.
			this.grid.CellAppearance[State.Normal].BackColor = Color.LightYellow;
			// Data() and ResolveCell both address row 1, column 2, so this selection state is what
			// the resolved cell sees.
			Data().State = CellStates.Selected;
			Assert.Equal(Selected, ResolveCell(1.5).BackColor);
		}

		[Fact]
		public void WhileTheDataSourceUpdates_TextDefaultsToGrey()
		{
			this.grid.ShowBusyIndicator = false;
			// Busy indicator off while the source updates: grey text and the AppStarting cursor
			// for the control, and grey text for cells.
			this.grid.IsDataSourceUpdating = true;
			AppearanceData control = Resolve(Colors | AppearancePropFlags.Cursor, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveControlAppearance(ref a, ref f));
			Assert.Equal(SystemColors.GrayText, control.ForeColor);
			Assert.Same(Cursors.AppStarting, control.Cursor);
			Assert.Equal(SystemColors.GrayText, ResolveCell(1.5).ForeColor);
			Assert.Equal(SystemColors.ControlDark, ResolveCell(1.5).BorderColor);

			this.grid.ShowBusyIndicator = true;
			this.grid.IsDataSourceUpdating = false;
			MdxDataSource dataSource = new MdxDataSource();
			this.grid.DataSource = dataSource;
			// With the busy indicator on and the source initializing, the text is still expected
			// grey but the cursor stays Default.
			dataSource.InitializeAsync(null);
			control = Resolve(Colors | AppearancePropFlags.Cursor, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveControlAppearance(ref a, ref f));
			Assert.Equal(SystemColors.GrayText, control.ForeColor);
			Assert.Same(Cursors.Default, control.Cursor);
		}

		Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell Data()
		{
			return Infragistics.Win.UltraWinPivotGrid.Data.PivotGridCell.GetCell(this.grid, 1, 2, true);
		}

		AppearanceData ResolveCell(object value)
		{
			// The value's type picks the alignment: 12.5m and 1 right-align, "text" left-aligns.
			return Resolve(Colors | Layout, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveCellAppearance(ref a, ref f, new TableViewResultCell(value), 1, 2, null));
		}

		[Fact]
		public void Cell_TakesCellThenRowThenColumnThenGrid_AndRightAlignsNumbers()
		{
			// Trace: back colour comes from the row's Orange, not the column's Pink; fore from the
			// column's Purple, not the grid's Gray; border only from the grid's Brown, since
			// nothing narrower sets it.
			this.grid.Rows[1, true].CellAppearance[State.Normal].BackColor = Color.Orange;
			this.grid.Columns[2, true].CellAppearance[State.Normal].BackColor = Color.Pink;
			this.grid.Columns[2, true].CellAppearance[State.Normal].ForeColor = Color.Purple;
			this.grid.CellAppearance[State.Normal].ForeColor = Color.Gray;
			this.grid.CellAppearance[State.Normal].BorderColor = Color.Brown;

			AppearanceData number = ResolveCell(12.5m);
			Assert.Equal(Color.Orange, number.BackColor);
			Assert.Equal(Color.Purple, number.ForeColor);
			Assert.Equal(Color.Brown, number.BorderColor);
			Assert.Equal(HAlign.Right, number.TextHAlign);
			Assert.Equal(VAlign.Middle, number.TextVAlign);
			Assert.Equal(HAlign.Left, ResolveCell("text").TextHAlign);

			// Set on the cell itself, Khaki beats the row's Orange.
			Data().Appearance[State.Normal].BackColor = Color.Khaki;
			Assert.Equal(Color.Khaki, ResolveCell(1).BackColor);
		}

		[Fact]
		public void ColumnHeader_TakesColumnThenGrid_CentresUnlessExpandable()
		{
			this.grid.Columns[0, true].HeaderAppearance[State.Normal].ForeColor = Color.Red;
			this.grid.ColumnHeaderAppearance[State.Normal].ForeColor = Color.Blue;
			this.grid.ColumnHeaderAppearance[State.Normal].BackColor = Color.LightYellow;
			// Only the expandable flag changes between calls: false centres the text, true aligns
			// it left.
			AppearanceData Header(bool expandable) => Resolve(Colors | Layout | AppearancePropFlags.GeneralFontData, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveColumnHeaderAppearance(ref a, ref f, new TableViewHeaderCell("Axis0", expandable), 0, UIStates.Normal, null));

			AppearanceData header = Header(false);
			Assert.Equal(Color.Red, header.ForeColor);
			Assert.Equal(Color.LightYellow, header.BackColor);
			Assert.Equal(SystemColors.ControlDark, header.BorderColor);
			Assert.Equal(HAlign.Center, header.TextHAlign);
			Assert.Equal(TextTrimming.EllipsisCharacter, header.TextTrimming);
			Assert.Equal(this.grid.Font.Name, header.FontData.Name);
			Assert.Equal(HAlign.Left, Header(true).TextHAlign);
		}

		[Fact]
		public void RowHeader_TakesRowThenGrid_AlignsLeftUnlessStacked()
		{
			MdxDataSource dataSource = new MdxDataSource();
			this.grid.DataSource = dataSource;
			this.grid.Rows[3, true].HeaderAppearance[State.Normal].BackColor = Color.Orange;
			this.grid.RowHeaderAppearance[State.Normal].BackColor = Color.Pink;
			// The header cell carries the data source's name for the rows axis, the same source
			// that was just assigned to the grid.
			TableViewHeaderCell cell = new TableViewHeaderCell(dataSource.AxisNameFromType(AxisType.Rows), false);
			AppearanceData Header() => Resolve(Colors | Layout, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveRowHeaderAppearance(ref a, ref f, cell, 3, UIStates.HasSelectedCell, null));

			// In the HasSelectedCell state, that state's default back colour beats the row's
			// Normal Orange and the grid's Pink; resolved as Normal below, Orange wins.
			Assert.Equal(HasSelectedCell, Header().BackColor);
			Assert.Equal(HAlign.Left, Header().TextHAlign);
			// Stacked layout turns the left-aligned header text to centred.
			this.grid.RowHeaderLayout = RowHeaderLayout.Stacked;
			Assert.Equal(HAlign.Center, Header().TextHAlign);
			Assert.Equal(Color.Orange, Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveRowHeaderAppearance(ref a, ref f, cell, 3, UIStates.Normal, null)).BackColor);
		}

		[Fact]
		public void DropArea_TakesItsOwnThenTheGrids_ThenGradientBorderAndImage()
		{
			this.dropArea.DefaultImage = new Bitmap(16, 16);
			this.dropArea.Appearance[State.Normal].BackColor = Color.LightYellow;
			this.grid.DropAreaAppearance[State.Normal].BackColor = Color.Green;
			this.grid.DropAreaAppearance[State.Normal].ForeColor = Color.Red;

			AppearanceData area = Resolve(Colors | AppearancePropFlags.BackColor2 | AppearancePropFlags.BackGradientStyle | AppearancePropFlags.Image,
				(ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveDropAreaAppearance(ref a, ref f, this.dropArea, null));

			// The drop area's own LightYellow beats the grid's Green, and the grid's Red fills
			// ForeColor. Gradient, second colour, border and image all come from defaults; the
			// image is the area's DefaultImage instance.
			Assert.Equal(Color.LightYellow, area.BackColor);
			Assert.Equal(Color.Red, area.ForeColor);
			Assert.Equal(Color.White, area.BackColor2);
			Assert.Equal(GradientStyle.Vertical, area.BackGradientStyle);
			Assert.Equal(SystemColors.ControlDarkDark, area.BorderColor);
			Assert.Same(this.dropArea.DefaultImage, area.Image);
		}

		[Fact]
		public void DropAreaItem_TakesItemThenDropAreaThenGrid()
		{
			this.item.Appearance[State.Normal].ForeColor = Color.Red;
			this.dropArea.ItemAppearance[State.Normal].BackColor = Color.LightYellow;
			this.grid.DropAreaItemAppearance[State.Normal].BackColor = Color.Green;
			this.grid.DropAreaItemAppearance[State.Normal].BorderColor = Color.Blue;

			AppearanceData appearance = Resolve(Colors | Layout, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveDropAreaItemAppearance(ref a, ref f, this.item, UIStates.Normal, null));

			// One colour from each level: fore from the item, back from the drop area's
			// ItemAppearance over the grid's Green, and border from the grid.
			Assert.Equal(Color.Red, appearance.ForeColor);
			Assert.Equal(Color.LightYellow, appearance.BackColor);
			Assert.Equal(Color.Blue, appearance.BorderColor);
			Assert.Equal(HAlign.Center, appearance.TextHAlign);
			Assert.Equal(TextTrimming.EllipsisCharacter, appearance.TextTrimming);
		}

		[Fact]
		public void ScrollButton_TakesTheDropAreas_ThenHotTrackingDefault()
		{
			this.dropArea.ScrollButtonAppearance[State.Normal].BorderColor = Color.Red;

			AppearanceData appearance = Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveDropAreaScrollButtonAppearance(ref a, ref f, this.dropArea, UIStates.HotTrackingDirect, null));

			// Hot tracking gives the default back colour and the drop area's Red border, while
			// ForeColor is left unset.
			Assert.Equal(HasSelectedCell, appearance.BackColor);
			Assert.Equal(Color.Red, appearance.BorderColor);
			Assert.True(appearance.ForeColor.IsEmpty);
		}

		[Fact]
		public void RemoveButton_TakesTheItemsThenTheDropAreas_RedWhenHot()
		{
			this.item.RemoveButtonAppearance[State.Normal].BackColor = Color.LightYellow;
			this.dropArea.RemoveItemButtonAppearance[State.Normal].ForeColor = Color.Blue;
			AppearanceData Button(UIStates state) => Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveDropAreaRemoveItemButtonAppearance(ref a, ref f, this.item, state, null));

			Assert.Equal(Color.LightYellow, Button(UIStates.Normal).BackColor);
			Assert.Equal(Color.Blue, Button(UIStates.Normal).ForeColor);
			// The remove button's border defaults to Transparent, and hot tracking turns its fore
			// colour to a fixed red.
			Assert.Equal(Color.Transparent, Button(UIStates.Normal).BorderColor);
			Assert.Equal(Color.FromArgb(0xf0, 0x20, 0x10), Button(UIStates.HotTrackingDirect).ForeColor);
		}

		[Fact]
		public void FilterButton_TakesTheItemsThenTheDropAreas()
		{
			this.item.FilterButtonAppearance[State.Normal].BackColor = Color.LightYellow;
			this.dropArea.FilterButtonAppearance[State.Normal].BorderColor = Color.Red;
			AppearanceData Button(UIStates state) => Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveDropAreaItemFilterButtonAppearance(ref a, ref f, this.item, state, null));

			Assert.Equal(Color.LightYellow, Button(UIStates.Normal).BackColor);
			Assert.Equal(Color.Red, Button(UIStates.Normal).BorderColor);
			// With the item's back colour cleared, the hot-tracking default Selected is what
			// resolves.
			this.item.FilterButtonAppearance[State.Normal].BackColor = Color.Empty;
			Assert.Equal(Selected, Button(UIStates.HotTrackingDirect).BackColor);
		}

		[Fact]
		public void SortIndicator_NeverTakesTheHoverColour()
		{
			AppearanceData appearance = Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveSortIndicatorAppearance(ref a, ref f, null, UIStates.HotTrackingDirect, null));

			// Even while hot, the sort indicator gets ControlDark and a White border.
			Assert.Equal(SystemColors.ControlDark, appearance.BackColor);
			Assert.Equal(Color.White, appearance.BorderColor);
		}

		[Fact]
		public void ExpansionIndicator_SetsAlphaOnlyForAnImage()
		{
			AppearancePropFlags flags = Colors | AppearancePropFlags.ThemedElementAlpha;
			AppearanceData appearance = new AppearanceData();
			this.manager.ResolveExpansionIndicatorAppearance(ref appearance, ref flags, null, UIStates.Normal, null);
			Assert.Equal(SystemColors.ControlDark, appearance.BackColor);
			Assert.Equal(Color.White, appearance.BorderColor);
			Assert.Equal(Alpha.Default, appearance.ThemedElementAlpha);
			// ForeColor and the alpha flag stay set: the alpha was only given Default, and no fore
			// colour was filled.
			Assert.Equal(AppearancePropFlags.ForeColor | AppearancePropFlags.ThemedElementAlpha, flags);

			appearance.Image = new Bitmap(9, 9);
			// Reuses the leftover flags; once the appearance has an image, the alpha resolves to
			// UseAlphaLevel.
			this.manager.ResolveExpansionIndicatorAppearance(ref appearance, ref flags, null, UIStates.Normal, null);
			Assert.Equal(Alpha.UseAlphaLevel, appearance.ThemedElementAlpha);
		}

		[Fact]
		public void BusyIndicator_DisabledColourFollowsTheForeColour()
		{
			AppearancePropFlags all = Colors | AppearancePropFlags.ForeColorDisabled;
			AppearanceData plain = Resolve(all, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveBusyIndicatorAppearance(ref a, ref f, UIStates.Normal, null));
			Assert.Equal(Color.Lime, plain.ForeColor);
			// ForeColorDisabled copies the resolved ForeColor: the Lime default here, and the
			// role's Red below.
			Assert.Equal(Color.Lime, plain.ForeColorDisabled);
			Assert.Equal(Color.White, plain.BackColor);
			Assert.Equal(SystemColors.ControlDark, plain.BorderColor);

			UIRole role = new UIRole();
			role[RoleState.Normal].ForeColor = Color.Red;
			AppearanceData styled = Resolve(all, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveBusyIndicatorAppearance(ref a, ref f, UIStates.Normal, role));
			Assert.Equal(Color.Red, styled.ForeColorDisabled);
		}

		[Fact]
		public void FilterSelectorButton_PressedTakesTheSelectionColours()
		{
			AppearanceData Button(UIStates state) => Resolve(Colors | Layout, (ref AppearanceData a, ref AppearancePropFlags f) =>
				this.manager.ResolveFilterSelectorButtonAppearance(ref a, ref f, this.item, state, null));

			Assert.Equal(Selected, Button(UIStates.Pressed).BackColor);
			Assert.Equal(HasSelectedCell, Button(UIStates.Pressed).BorderColor);
			Assert.Equal(SystemColors.Control, Button(UIStates.Normal).BackColor);
			Assert.Equal(HAlign.Center, Button(UIStates.Normal).TextHAlign);
		}

		[Fact]
		public void FilterSelector_TakesTheGridsAppearance_ThenItsRole_ThenDefaults()
		{
			this.grid.FilterSelectorAppearance.BackColor = Color.LightYellow;
			this.grid.ComponentRole = new ComponentRole(ResolutionOrder.Default);
			this.grid.ComponentRole.GetRole("FilterSelector")[RoleState.Normal].ForeColor = Color.Red;

			AppearanceData appearance = Resolve(Colors, (ref AppearanceData a, ref AppearancePropFlags f) => this.manager.ResolveFilterSelectorAppearance(ref a, ref f));

			// The grid's FilterSelectorAppearance back colour wins, the FilterSelector role fills
			// ForeColor, and the border falls to ControlDark.
			Assert.Equal(Color.LightYellow, appearance.BackColor);
			Assert.Equal(Color.Red, appearance.ForeColor);
			Assert.Equal(SystemColors.ControlDark, appearance.BorderColor);
		}

		[Fact]
		public void AdjustLuminosity_RoundTripsThroughHsl_AndClampsTheLightness()
		{
			Color color = Color.FromArgb(70, 130, 180);

			// Factor 1 must give back exactly the same ARGB after the HSL round trip. Factor 0
			// gives black, and 10 pushes lightness past the top, where it is clamped to white.
			Assert.Equal(color.ToArgb(), AppearanceManager.AdjustLuminosity(color, 1f).ToArgb());
			Assert.Equal(Color.Black.ToArgb(), AppearanceManager.AdjustLuminosity(color, 0f).ToArgb());
			Assert.Equal(Color.White.ToArgb(), AppearanceManager.AdjustLuminosity(color, 10f).ToArgb());
		}
	}
}
