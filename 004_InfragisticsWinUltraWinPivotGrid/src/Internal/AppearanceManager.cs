/*
 * Resolves how a pivot grid and its parts should look: cells, row and column headers, drop areas
 * and their items and buttons, sort and expansion indicators, the busy indicator and the filter
 * selector. Each public resolve method gathers the appearance sets that apply, from the most
 * specific object out to the grid-wide setting, turns the element's UIStates into an ordered list
 * of State values, and passes both to the static ResolveAppearance. That method walks the states
 * in order, applies app-style role data before and after the grid's own appearance sets as the
 * component's resolution order dictates, and then runs a per-element callback that fills built-in
 * defaults. The callbacks claim each property through ShouldResolve, which clears the flag it
 * grants, so a value supplied by an earlier state or layer is not replaced later. The built-in
 * colors come from one of two tables, picked on each call by the system high-contrast setting.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinPivotGrid;
using Infragistics.Shared;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid.UIElements;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	/// <summary>
	/// Keeps the owning grid, one normal and one high-contrast color table, and one lazily created
	/// callback per element kind. Every resolve method reads the grid field, so it must stay set
	/// until Dispose clears it.
	/// </summary>
	internal class AppearanceManager
	{
		#region Constructor

		/// <summary>
		/// Only stores the grid. The color tables are created by their field initializers, and the
		/// callbacks are created the first time they are used.
		/// </summary>
		internal AppearanceManager(UltraPivotGrid control)
		{
			this.control = control;
		}

		#endregion Constructor

		#region Methods

        /// <summary>
        /// Combines the font, image and image horizontal alignment flags into one mask. Callers can
        /// test or request these properties together through this mask.
        /// </summary>
        internal static AppearancePropFlags SizeFlags
        {
            get
            {
                return AppearancePropFlags.GeneralFontData
                        | AppearancePropFlags.Image
                        | AppearancePropFlags.ImageHAlign;
            }
        }

		/// <summary>
		/// Reads SystemInformation.HighContrast on every call, so a change to the system setting
		/// takes effect at the next resolve without rebuilding the manager.
		/// </summary>
		private DefaultColorsBase GetDefaultColors()
		{
            return GetDefaultColors(SystemInformation.HighContrast);
        }

        /// <summary>
        /// Returns one of the two tables created with the manager. No new table is allocated per
        /// call, so overrides in either class apply to every element resolved afterwards.
        /// </summary>
        private DefaultColorsBase GetDefaultColors( bool highContrast )
        {
            // Since SystemInformation.HighContrast is static, this overload allows the
            // high contrast setting to be overridden for testing
            if ( !highContrast )
                return this.defaultColors;

            return this.defaultColorsHC;
        }

		/// <summary>
		/// With the default resolve of false, no system-color fallback runs, so the color reflects
		/// only the role and the grid's own Appearance. Pass true to get the ControlText, GrayText
		/// or other defaults filled in.
		/// </summary>
		public Color GetControlForeColor(bool resolve = false)
		{
			bool enabled = control.Enabled;
			AppearanceData appearanceData = new AppearanceData();
			// Requests only the flag for the color that will be returned. A disabled grid asks for
			// ForeColorDisabled, so the enabled color is never resolved for it.
			AppearancePropFlags flags = enabled ? AppearancePropFlags.ForeColor : AppearancePropFlags.ForeColorDisabled;
			// The flags variable is passed by reference and may come back with bits cleared. It is
			// local and discarded afterwards.
			this.ResolveControlAppearance(ref appearanceData, ref flags, resolve);
			return enabled ?
				appearanceData.ForeColor :
				appearanceData.ForeColorDisabled;
		}

        /// <summary>
        /// Resolves the grid-wide appearance in three layers: the PivotGrid role before, the grid's
        /// Appearance, and the role after. When resolveCompletely is true, it then fills remaining
        /// requested properties from system colors and the control's Font. The flags passed in
        /// select which properties are wanted, and ShouldResolve clears each one it fills.
        /// </summary>
        public void ResolveControlAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, bool resolveCompletely = true)
        {
            ComponentRole componentRole = this.control.ComponentRole;
            // The role may be null, and every role step below is guarded, so the method still
            // works without app styling.
            UIRole role = StyleUtils.GetRole(this.control, StyleUtils.Role.PivotGrid);

            // Without a ComponentRole, the default resolution order decides whether the role is
            // applied before the grid appearance, after it, or whether the grid appearance is used
            // at all.
            ResolutionOrderInfo resolutionOrder = componentRole != null
                ? componentRole.GetResolutionOrderInfo()
                : new ResolutionOrderInfo(ResolutionOrder.Default);

            // The grid as a whole is always resolved as Normal. Hot tracking, selection and
            // similar states play no part at this level.
            RoleState resState = Infragistics.Win.AppStyling.RoleState.Normal;

            // Role data applied first takes precedence over the grid's Appearance set when
            // UseStyleBefore is on.
            if (role != null && resolutionOrder.UseStyleBefore)
                role.ResolveAppearance(ref appearance, ref flags, resState);

            // Uses the Appearance only when ShouldSerializeAppearance reports it as customised.
            // Otherwise nothing from the grid itself is merged.
            AppearanceBase appearanceToApply = this.control.ShouldSerializeAppearance() ? this.control.Appearance : null;

            if (resolutionOrder.UseControlInfo && appearanceToApply != null && appearanceToApply.ShouldSerialize())
                appearanceToApply.MergeData(ref appearance, ref flags);

            // Honor UseStyleAfter 
            if (role != null && resolutionOrder.UseStyleAfter)
                role.ResolveAppearance(ref appearance, ref flags, resState);

            // The fallbacks apply only to properties still requested and not yet set. Example: if
            // the role already set BackColor, ShouldResolve returns false and SystemColors.Control
            // is not written.
            if (resolveCompletely)
            {
                // Treats both updating and initializing the data source as busy. While busy, the
                // text is grayed and the cursor may change.
                bool isDataSourceUpdating = this.control.IsDataSourceUpdating || control.IsDataSourceInitializing;

                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = isDataSourceUpdating ? SystemColors.GrayText : SystemColors.ControlText;

                if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                    appearance.ForeColorDisabled = SystemColors.GrayText;

                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = SystemColors.Control;

                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = SystemColors.ControlDark;

                // While busy, the AppStarting cursor is shown only when the grid's busy indicator
                // is not shown, so the two busy cues are not displayed together.
                if (ShouldResolve(AppearancePropFlags.Cursor, ref appearance, ref flags))
                    appearance.Cursor = isDataSourceUpdating && !control.ShowBusyIndicator ?
                        Cursors.AppStarting :
                        Cursors.Default;

                // Copies the bold, italic, strikeout, underline, name and point size of the
                // WinForms Font into the appearance font data, converting each bool to
                // DefaultableBoolean.True or False.
                if (ShouldResolve(AppearancePropFlags.GeneralFontData, ref appearance, ref flags))
                {
                    Font f = ((Control)this.control).Font;
                    FontData fd = appearance.FontData;
                    fd.Bold = f.Bold ? DefaultableBoolean.True : DefaultableBoolean.False;
                    fd.Italic = f.Italic ? DefaultableBoolean.True : DefaultableBoolean.False;
                    fd.Strikeout = f.Strikeout ? DefaultableBoolean.True : DefaultableBoolean.False;
                    fd.Underline = f.Underline ? DefaultableBoolean.True : DefaultableBoolean.False;
                    fd.Name = f.Name;
                    fd.SizeInPoints = f.SizeInPoints;
                }
            }
        }

        /// <summary>
        /// Core resolution loop shared by every element kind. For each state in the list, in order,
        /// it applies the role for that state (before and/or after), merges each appearance set
        /// that is customised for that state, and then runs the defaults callback with the element
        /// context and the full current UIStates. Because the callbacks strip the flags they fill,
        /// earlier states in the list win. Example: with the list HotTrackingDirect then Normal, a
        /// hot-track back color is set first, and the Normal pass can no longer set BackColor.
        /// </summary>
        internal static void ResolveAppearance(UltraPivotGrid control, AppearanceSetBase[] appearanceSets, object context, ref AppearanceData appearance, ref AppearancePropFlags flags, List<State> states, ComponentRole componentRole, UIRole role, UIStates currentState, AppearanceResolutionCallback ultimateDefaultsCallback)
        {
            ResolutionOrderInfo resolutionOrder = componentRole != null
                ? componentRole.GetResolutionOrderInfo()
                : new ResolutionOrderInfo(ResolutionOrder.Default);

            // Cache off the ApplyUpdatingAppearances so we don't have to dip into the control object for it multiple times
            bool applyUpdatingAppearances = control.ApplyUpdatingAppearances;

            // The order of states comes from FromUIState, with Normal last, so Normal only fills
            // what the more specific states left open.
            foreach (State state in states)
            {
                // If ApplyUpdatingAppearances is true, we should apply the Updating state for all the appearances, even if they don't have one set
                if (applyUpdatingAppearances == false && state == State.Updating)
                    continue;

                // States that have no RoleState counterpart map to null. For those, the role steps
                // are skipped, but the appearance sets and the callback still run.
                RoleState? rsNullable = ToRoleState(state);

                if (rsNullable != null && role != null && resolutionOrder.UseStyleBefore)
                    role.ResolveAppearance(ref appearance, ref flags, (RoleState)rsNullable);

                // When the resolution order turns control info off, the grid's appearance sets are
                // ignored entirely, and only the role and the built-in defaults contribute.
                if (resolutionOrder.UseControlInfo)
                {
                    if (appearanceSets != null && appearanceSets.Length > 0)
                    {
                        foreach (AppearanceSetBase appearanceSet in appearanceSets)
                        {
                            // A null entry is skipped, so callers may pass arrays that contain
                            // null. The set must be customised overall and also for this
                            // particular state before its data for that state is merged.
                            if (appearanceSet != null && appearanceSet.ShouldSerialize() && appearanceSet.ShouldSerialize(state))
                                appearanceSet[state].MergeData(ref appearance, ref flags);
                        }
                    }
                }

                // Honor UseStyleAfter
                if (rsNullable != null && role != null && resolutionOrder.UseStyleAfter)
                    role.ResolveAppearance(ref appearance, ref flags, (RoleState)rsNullable);

                // The callback receives both the state being resolved and the full currentState,
                // so it can fill a state's defaults only when that state is really active.
                if (ultimateDefaultsCallback != null)
                    ultimateDefaultsCallback(ref appearance, ref flags, state, context, currentState);
            }
        }

        /// <summary>
        /// Maps each grid State to the matching app-styling RoleState. States without a case return
        /// null, and ResolveAppearance then skips the role for them.
        /// </summary>
        public static RoleState? ToRoleState(State state)
        {
            switch (state)
            {
                case State.Active:
                    return Infragistics.Win.AppStyling.RoleState.Active;
                case State.HotTrackingDirect:
                    return Infragistics.Win.AppStyling.RoleState.HotTrackingDirect;
                case State.HotTrackingIndirect:
                    return Infragistics.Win.AppStyling.RoleState.HotTrackingIndirect;
                case State.Selected:
                    return Infragistics.Win.AppStyling.RoleState.Selected;
                case State.Normal:
                    return Infragistics.Win.AppStyling.RoleState.Normal;
                case State.Pressed:
                    return Infragistics.Win.AppStyling.RoleState.Pressed;
                case State.Expanded:
                    return Infragistics.Win.AppStyling.RoleState.Expanded;
                case State.Editing:
                    return Infragistics.Win.AppStyling.RoleState.Editing;
                case State.HasSelectedCell:
                    return Infragistics.Win.AppStyling.RoleState.HasSelectedCell;
                case State.DragOver:
                    return Infragistics.Win.AppStyling.RoleState.DragOver;
                case State.Updating:
                    return Infragistics.Win.AppStyling.RoleState.Updating;
                // Any State not listed above returns null.
                default:
                    return null;
            }
        }

        /// <summary>
        /// Expands a UIStates bit mask into the ordered list that ResolveAppearance walks, with
        /// Updating first and Normal always last. Example: HotTrackingDirect, HotTrackingIndirect
        /// and Selected together give HotTrackingDirect, Selected, Normal. The capacity of 4 only
        /// presizes the list, and more entries can still be added.
        /// </summary>
        private static List<State> FromUIState(UIStates uiState)
        {
            List<State> states = new List<State>(4);

            if ((uiState & UIStates.Updating) == UIStates.Updating)
                states.Add(State.Updating);

            if ((uiState & UIStates.Editing) == UIStates.Editing)
                states.Add(State.Editing);

            if ((uiState & UIStates.Pressed) == UIStates.Pressed)
                states.Add(State.Pressed);

            // Direct and indirect hot tracking exclude each other, and direct wins. The cell
            // defaults make the same choice when they compute hotTrackingIndirect.
            if ((uiState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect)
                states.Add(State.HotTrackingDirect);
            else if ((uiState & UIStates.HotTrackingIndirect) == UIStates.HotTrackingIndirect)
                states.Add(State.HotTrackingIndirect);

            if ((uiState & UIStates.Active) == UIStates.Active)
                states.Add(State.Active);

            if ((uiState & UIStates.Selected) == UIStates.Selected)
                states.Add(State.Selected);

            if ((uiState & UIStates.HasSelectedCell) == UIStates.HasSelectedCell)
                states.Add(State.HasSelectedCell);

            if ((uiState & UIStates.DragOver) == UIStates.DragOver)
                states.Add(State.DragOver);

            if ((uiState & UIStates.Expanded) == UIStates.Expanded)
                states.Add(State.Expanded);

            // Normal is added unconditionally, so every element gets a final pass in which the
            // callbacks supply their base values.
            states.Add(State.Normal);

            return states;
        }

		#region Cell
        /// <summary>
        /// Resolves one data cell at a row and column index. The appearance sets are taken from the
        /// cell, its row's CellAppearance, its column's CellAppearance and the grid's
        /// CellAppearance, in that order, for whichever exist and are customised. The defaults come
        /// from the cell callback.
        /// </summary>
        public void ResolveCellAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, Infragistics.Olap.Core.TableViewResultCell resultCell, int rowIndex, int columnIndex, UIRole role)
        {
            // The cell state is cast directly to UIStates. This relies on the two enums sharing
            // values for the flags they have in common.
            CellStates cellState = Data.PivotGridCell.GetCellState(control, rowIndex, columnIndex);

            // CellStates use the same values as UIStates for the values that they apply to
            List<State> states = FromUIState((UIStates)cellState);

            // The list order fixes the order in which the sets are merged within each state: cell
            // first, then row, then column, then the grid.
            List<AppearanceSetBase> appearanceSetsAsList = new List<AppearanceSetBase>();

            // The false argument is passed to each lookup, and each result is null-checked below,
            // so a cell, row or column that has no object contributes nothing.
            Data.PivotGridCell cell = Data.PivotGridCell.GetCell(this.control, rowIndex, columnIndex, false);
            Data.PivotGridColumn column = Data.PivotGridColumn.GetColumn(this.control, columnIndex, false);
            Data.PivotGridRow row = Data.PivotGridRow.GetRow(this.control, rowIndex, false);

            if (cell != null && cell.ShouldSerializeAppearance())
                appearanceSetsAsList.Add(cell.Appearance);

            if (row != null && row.ShouldSerializeCellAppearance())
                appearanceSetsAsList.Add(row.CellAppearance);

            if (column != null && column.ShouldSerializeCellAppearance())
                appearanceSetsAsList.Add(column.CellAppearance);

            if (this.control.ShouldSerializeCellAppearance())
                appearanceSetsAsList.Add(this.control.CellAppearance);

            // The result cell is passed as context: the cell callback reads its data type.
            ResolveAppearance(this.control, appearanceSetsAsList.ToArray(), resultCell, ref appearance, ref flags, states, this.control.ComponentRole, role, (UIStates)cellState, this.CellCallback);
        }
		#endregion // Cell

		#region ResolveCellAppearanceUltimateDefaults

		/// <summary>
		/// Default values for data cells. For each state pass, colors are picked only if that state
		/// is actually present in currentState. The Normal pass always supplies the fore, back and
		/// border colors and the alignments. Empty colors and null alignments are skipped, so a
		/// pass that picks nothing leaves every property open for later passes.
		/// </summary>
		private void ResolveCellAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
		{
            // The context is cast to a TableViewResultCell and checked for null.
            Infragistics.Olap.Core.TableViewResultCell resultCell = context as Infragistics.Olap.Core.TableViewResultCell;
            
            // These flags come from the full current state rather than the pass being resolved. A
            // pass for a state therefore contributes only while that state is really set.
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
			bool hotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            // This is false whenever direct hot tracking is set, matching the choice made in
            // FromUIState.
            bool hotTrackingIndirect = !hotTrackingDirect && (currentState & UIStates.HotTrackingIndirect) == UIStates.HotTrackingIndirect;
            bool selected = (currentState & UIStates.Selected) == UIStates.Selected;

            Color bgColor = Color.Empty;
            Color foreColor = Color.Empty;
            Color borderColor = Color.Empty;
            HAlign? textHAlign = null;
            HAlign? imageHAlign = null;
            VAlign? textVAlign = null;

            // Uses the high-contrast table when the system setting is on. That table returns
            // Color.Empty for cell hot tracking, so hot tracking then changes nothing.
            DefaultColorsBase defaults = this.GetDefaultColors();

            State state = stateToResolve;
            switch (state)
            {
                // Grays the text and border only when Updating is actually set. The pass itself
                // runs only if the grid applies updating appearances.
                case State.Updating:
                    if (updating)
                    {
                        foreColor = defaults.ForeColorUpdating;
                        borderColor = defaults.CellBorderColorUpdating;
                    }
                    break;
                case State.HotTrackingDirect:
                    if (hotTrackingDirect)
                    {
                        bgColor = defaults.CellBackColorHotTrackingDirect;
                    }
                    break;
                case State.HotTrackingIndirect:
                    if (hotTrackingIndirect)
                    {
                        bgColor = defaults.CellBackColorHotTrackingIndirect;
                    }
                    break;
                case State.Selected:
                    if (selected)
                    {
                        bgColor = defaults.CellBackColorSelected;
                    }
                    break;
                // Text alignment depends on the context cell. A numeric DataType aligns right,
                // while any other type, or a null context, aligns left.
                case State.Normal:
                    foreColor = defaults.ForeColorNormal;
                    bgColor = defaults.CellBackColor;
                    borderColor = defaults.CellBorderColor;
                    // Right align numerics
                    textHAlign = resultCell != null && Infragistics.Olap.Core.Utilities.IsNumericType(resultCell.DataType)
                        ? HAlign.Right : HAlign.Left;
                    imageHAlign = HAlign.Left;
                    textVAlign = VAlign.Middle;
                    break;
                default:
                    break;
            }

            // Each property is written only if a color or alignment was chosen and ShouldResolve
            // grants it. Granting clears the flag, so later state passes cannot change the
            // property.
            if (!bgColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = bgColor;
            }

            if (!foreColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = foreColor;
            }

            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }

            if (textHAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                    appearance.TextHAlign = (HAlign)textHAlign.Value;
            }

            if (imageHAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                    appearance.ImageHAlign = (HAlign)imageHAlign.Value;
            }

            if (textVAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                    appearance.TextVAlign = (VAlign)textVAlign.Value;
            }

            // The image is aligned vertically with the same value chosen for the text, which is
            // Middle in the Normal pass.
            if (textVAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                    appearance.ImageVAlign = textVAlign.Value;
            }
        }

        /// <summary>
        /// Creates the delegate once and reuses it for every cell resolve, so no new delegate is
        /// allocated per cell.
        /// </summary>
        private AppearanceResolutionCallback CellCallback
        {
            get
            {
                if (cellCallback == null)
                    cellCallback = new AppearanceResolutionCallback(this.ResolveCellAppearanceUltimateDefaults);
                return cellCallback;
            }
        }

		#endregion // ResolveCellAppearanceUltimateDefaults

		#region ResolveColumnHeaderAppearance
        /// <summary>
        /// Gathers the column's HeaderAppearance and then the grid's ColumnHeaderAppearance, and
        /// resolves them as a column-axis header. A null columnIndex skips the column lookup, so
        /// only the grid-wide set applies.
        /// </summary>
        public void ResolveColumnHeaderAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, Infragistics.Olap.Core.TableViewHeaderCell header, int? columnIndex, UIStates state, UIRole role)
        {
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            // Looks the column up through the indexer with false, and the result is null-checked
            // on the next line.
            Data.PivotGridColumn column = columnIndex.HasValue ? this.control.Columns[columnIndex.Value, false] : null;
            if (column != null && column.ShouldSerializeHeaderAppearance())
                appearances.Add(column.HeaderAppearance);

            if (this.control.ShouldSerializeColumnHeaderAppearance())
                appearances.Add(this.control.ColumnHeaderAppearance);

            this.ResolveHeaderAppearance(Infragistics.Olap.AxisType.Columns, ref appearance, ref flags, header, appearances.ToArray(), state, role);
        }
        #endregion // ResolveColumnHeaderAppearance

        #region ResolveRowHeaderAppearance
        /// <summary>
        /// Same as the column version, with the row's HeaderAppearance and the grid's
        /// RowHeaderAppearance and the Rows axis.
        /// </summary>
        public void ResolveRowHeaderAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, Infragistics.Olap.Core.TableViewHeaderCell header, int? rowIndex, UIStates state, UIRole role)
        {
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            Data.PivotGridRow row = rowIndex.HasValue ? this.control.Rows[rowIndex.Value, false] : null;
            if (row != null && row.ShouldSerializeHeaderAppearance())
                appearances.Add(row.HeaderAppearance);

            if (this.control.ShouldSerializeRowHeaderAppearance())
                appearances.Add(this.control.RowHeaderAppearance);

            this.ResolveHeaderAppearance(Infragistics.Olap.AxisType.Rows, ref appearance, ref flags, header, appearances.ToArray(), state, role);
        }
        #endregion // ResolveRowHeaderAppearance

        #region ResolveHeaderAppearance

        /// <summary>
        /// Resolves a header in up to two passes. The first pass covers the requested flags with
        /// the main-element bit removed and uses the full state. If the caller set that bit, a
        /// second pass resolves only that bit in the Normal state, against the grid-wide header set
        /// for the given axis.
        /// </summary>
        private void ResolveHeaderAppearance(Infragistics.Olap.AxisType axisType, ref AppearanceData appearance, ref AppearancePropFlags flags,
            Infragistics.Olap.Core.TableViewHeaderCell header,
            AppearanceSetBase[] appearances, UIStates state, UIRole role)
        {
            List<State> states = FromUIState(state);

            // Reads the private main-element bit before it is stripped. The bit is not a real
            // property flag, so it must not reach ResolveAppearance in the first pass.
            bool applyToMainElementOnly = ((flags & ApplyToMainElementOnlyFlag) == ApplyToMainElementOnlyFlag);
            flags = flags & ~ApplyToMainElementOnlyFlag;
            ResolveAppearance(this.control, appearances, header, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.HeaderCallback);

            // The second pass uses its own flags variable, dupFlags, so the caller's flags keep
            // whatever the first pass left.
            if ( applyToMainElementOnly )
            {
                UltraPivotGrid control = this.control;
                // Uses ColumnHeaderAppearance for the Columns axis or RowHeaderAppearance for the
                // Rows axis, but only when that set is customised for the Normal state. Otherwise
                // the array holds a single null, which ResolveAppearance skips, so only roles and
                // defaults apply.
                AppearanceSetBase appearanceSet = axisType == Infragistics.Olap.AxisType.Columns && control.ShouldSerializeColumnHeaderAppearance( ) && control.ColumnHeaderAppearance.ShouldSerialize( State.Normal )
                    ? control.ColumnHeaderAppearance
                    : ( axisType == Infragistics.Olap.AxisType.Rows && control.ShouldSerializeRowHeaderAppearance( ) && control.RowHeaderAppearance.ShouldSerialize( State.Normal ) ? control.RowHeaderAppearance : null );

                AppearancePropFlags dupFlags = ApplyToMainElementOnlyFlag;

                // Overwrites the state parameter so that both the state list and the currentState
                // handed to the callback describe Normal only.
                state = UIStates.Normal;
                states = FromUIState( state );
                ResolveAppearance( control, new AppearanceSetBase[] { appearanceSet }, header, ref appearance, ref dupFlags, states, control.ComponentRole, role, state, this.HeaderCallback );
            }
        }

        /// <summary>
        /// Default values for row and column headers. Each state pass contributes only when that
        /// state is active, and the Normal pass sets the base colors, alignments, font and
        /// trimming. The alignment depends on whether the header belongs to the row axis, which is
        /// worked out from the data source's row-axis name.
        /// </summary>
        private void ResolveHeaderAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            // The context is the header cell passed in by the resolve method. If it is null, the
            // axis stays Columns and the expandable check below is skipped.
            Infragistics.Olap.Core.TableViewHeaderCell header = context as Infragistics.Olap.Core.TableViewHeaderCell;

            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool hotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            bool selected = (currentState & UIStates.Selected) == UIStates.Selected;
            bool hasSelectedCell = (currentState & UIStates.HasSelectedCell) == UIStates.HasSelectedCell;

            Color backColor = Color.Empty, backColor2 = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
            HAlign? textHAlign = null;
            VAlign? textVAlign = null;
            HAlign? imageHAlign = null;
            GradientStyle? backGradientStyle = null;

            DefaultColorsBase defaults = this.GetDefaultColors();

            // Col and row headers are interchanged with respect to their merging and expansion markers when in stacked layout.
            Infragistics.Olap.AxisType tempAxisType = Infragistics.Olap.AxisType.Columns;
            Infragistics.Olap.OlapDataSource tempDataSource;
            string tempS;
            // A header counts as a row header only if its AxisName matches, ignoring case, the
            // name the OLAP data source reports for the Rows axis. Without a DataView or an OLAP
            // data source, it stays Columns.
            if (null != header)
            {
                tempDataSource = null != this.control.DataView ? this.control.DataView.DataSource as Infragistics.Olap.OlapDataSource : null;
                tempS = null != tempDataSource ? tempDataSource.AxisNameFromType( Infragistics.Olap.AxisType.Rows ) : string.Empty;
                if ( string.Equals( header.AxisName, tempS, StringComparison.InvariantCultureIgnoreCase ) )
                    tempAxisType = Infragistics.Olap.AxisType.Rows;
            }

            AppearancePropFlags temp;

            // Only Updating, HotTrackingDirect, Selected, HasSelectedCell and Normal contribute.
            // HotTrackingIndirect and the other states fall to default and leave every property
            // open.
            State patternState = stateToResolve;
            switch (patternState)
            {
                case State.Updating:
                    if (updating)
                    {
                        foreColor = defaults.ForeColorUpdating;
                        backColor = defaults.HeaderBackColorUpdating;
                        borderColor = defaults.HeaderBorderColorUpdating;
                    }
                    break;
                // Hot tracking sets a vertical gradient between the two colors from the table. The
                // gradient style is chosen even when the table returns empty colors, as the
                // high-contrast table does.
                case State.HotTrackingDirect:
                    if (hotTrackingDirect)
                    {
                        backGradientStyle = Infragistics.Win.GradientStyle.Vertical;
                        defaults.GetHeaderBackColorsHotTracking(out backColor, out backColor2);
                    }
                    break;
                case State.Selected:
                    if (selected)
                    {
                        backColor = defaults.HeaderBackColorSelected;
                        borderColor = defaults.HeaderBorderColorSelected;
                    }
                    break;
                case State.HasSelectedCell:
                    if (hasSelectedCell)
                    {
                        backColor = defaults.HeaderBackColorHasSelectedCell;
                    }
                    break;
                case State.Normal:
                    foreColor = defaults.ForeColorNormal;
                    backColor = defaults.HeaderBackColor;
                    borderColor = defaults.HeaderBorderColor;
                    // Column headers, and row headers in the stacked layout, are centred unless
                    // the header can be expanded, in which case they are left aligned. Row headers
                    // in any other layout are always left aligned. The two layout enums are
                    // compared as integers.
                    if (tempAxisType == Infragistics.Olap.AxisType.Columns || (int)this.control.RowHeaderLayout == (int)Infragistics.Win.UltraWinPivotGrid.RowHeaderLayout.Stacked)
                    {
                        // Left align if for expansion marker
                        textHAlign = (header != null && header.IsExpandable) ? HAlign.Left : HAlign.Center;
                    }
                    else
                    {
                        textHAlign = HAlign.Left;
                    }
                    imageHAlign = HAlign.Left;
                    textVAlign = VAlign.Middle;
                    break;
                default:
                    break;
            }
            
            // As for cells, a value is written only when it was chosen and ShouldResolve grants
            // the property. The first state to grant it keeps it.
            if (!backColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = backColor;
            }
            
            if (!backColor2.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor2, ref appearance, ref flags))
                    appearance.BackColor2 = backColor2;
            }

            // The gradient style is tested against null rather than for emptiness, because
            // GradientStyle is a nullable enum here.
            if (backGradientStyle != null)
            {
                if (ShouldResolve(AppearancePropFlags.BackGradientStyle, ref appearance, ref flags))
                    appearance.BackGradientStyle = (Infragistics.Win.GradientStyle)backGradientStyle;
            }
            
            if (!foreColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = foreColor;
            }
            
            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }
            
            if (textHAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                    appearance.TextHAlign = (HAlign)textHAlign.Value;
            }
            
            if (textVAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                    appearance.TextVAlign = (VAlign)textVAlign.Value;
            }
            
            if (imageHAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                    appearance.ImageHAlign = (HAlign)imageHAlign.Value;
            }
            
            if (textVAlign.HasValue)
            {
                if (ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                    appearance.ImageVAlign = (VAlign)textVAlign.Value;
            }

            // Font and trimming defaults are applied only in the Normal pass, after all the more
            // specific states have had their turn.
            if ( patternState == State.Normal )
            {
                if ( ShouldResolve( AppearancePropFlags.GeneralFontData, ref appearance, ref flags ) )
                {
                    // Resolves only the font flag against the whole grid. This runs the role, the
                    // grid Appearance and the Control.Font fallback. ShouldResolve has already
                    // cleared the font bit from the header's own flags.
                    temp = AppearancePropFlags.GeneralFontData;
                    this.ResolveControlAppearance( ref appearance, ref temp );
                }

                // The text trimming can be overridden in the header appearance,
                // so it is only applied in the normal state.
                if ( ShouldResolve( AppearancePropFlags.TextTrimming, ref appearance, ref flags ) )
                    appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            }
        }
         
        /// <summary>
        /// Caches the header defaults delegate for reuse across every header resolve.
        /// </summary>
        private AppearanceResolutionCallback HeaderCallback
        {
            get
            {
                if (headerCallback == null)
                    headerCallback = new AppearanceResolutionCallback(this.ResolveHeaderAppearanceUltimateDefaults);
                return headerCallback;
            }
        }
        #endregion // ResolveHeaderAppearance

        #region ResolveDropAreaAppearance

        /// <summary>
        /// Merges the drop area's own Appearance and then the grid's DropAreaAppearance, for
        /// whichever of the two are customised. The drop area object is the callback context, and
        /// its State drives the state list. A null drop area resolves as Normal, with only the
        /// grid-wide set.
        /// </summary>
        public void ResolveDropAreaAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, PivotGridDropAreaBase dropArea, UIRole role)
        {
            // We must merge both the drop area and the control appearances.
            AppearanceSetBase dropAreaAppearanceSet = dropArea != null && dropArea.ShouldSerializeAppearance()
                ? dropArea.Appearance
                : null;

            AppearanceSetBase controlAppearanceSet = this.control.ShouldSerializeDropAreaAppearance()
                ? this.control.DropAreaAppearance
                : null;

            // Builds an array of zero, one or two sets without null entries. When neither set
            // exists, the array itself is null, and ResolveAppearance skips the merge step.
            AppearanceSetBase[] appearanceSets = dropAreaAppearanceSet == null
                ? controlAppearanceSet == null
                    ? null
                    : new AppearanceSetBase[] { controlAppearanceSet }
                : controlAppearanceSet == null
                    ? new AppearanceSetBase[] { dropAreaAppearanceSet }
                    : new AppearanceSetBase[] { dropAreaAppearanceSet, controlAppearanceSet };

            UIStates uiState = dropArea != null ? dropArea.State : UIStates.Normal;

            List<State> states = FromUIState(uiState);

            ResolveAppearance(this.control, appearanceSets, dropArea, ref appearance, ref flags, states, this.control.ComponentRole, role, uiState, this.DropAreaCallback);
        }

        /// <summary>
        /// Default values for drop areas. The table is asked for colors for the current pass, the
        /// border color comes from the table on every pass, and the alignments are fixed. Because
        /// each grant clears the flag, the first pass sets most properties. Example: for a drop
        /// area being dragged over in the normal table, the DragOver pass gives an empty second
        /// color, so the gradient style becomes None, while BackColor2 is still open and is filled
        /// later by the Normal pass.
        /// </summary>
        private void ResolveDropAreaAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool draggingOver = (currentState & UIStates.DragOver) == UIStates.DragOver;

            Color foreColor = Color.Empty, backColor = Color.Empty, backColor2 = Color.Empty, borderColor = Color.Empty;
            HAlign textHAlign = HAlign.Left;
            VAlign textVAlign = VAlign.Middle;

            PivotGridDropAreaBase dropArea = context as PivotGridDropAreaBase;

            DefaultColorsBase defaults = this.GetDefaultColors();
            // The table returns Color.Empty for anything it does not want to set in this pass.
            // Those values are skipped below.
            defaults.GetDropAreaColors(stateToResolve, updating, draggingOver, out foreColor, out backColor, out backColor2);
            // A second back color means a vertical gradient. Without one, the style is None, so no
            // gradient is drawn.
            GradientStyle gradStyle = backColor2.IsEmpty ? GradientStyle.None : GradientStyle.Vertical;

            borderColor = defaults.DropAreaBorderColor;

            if (!backColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = backColor;
            }
            
            if (!backColor2.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor2, ref appearance, ref flags))
                    appearance.BackColor2 = backColor2;
            }

            // The gradient style is resolved on whichever pass reaches it first, even when that
            // pass chose no colors.
            if (ShouldResolve(AppearancePropFlags.BackGradientStyle, ref appearance, ref flags))
                appearance.BackGradientStyle = gradStyle;

            if (!foreColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = foreColor;
            }
            
            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }

            if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = textHAlign;

            if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = textVAlign;

            if (ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = HAlign.Left;

            if (ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = VAlign.Middle;

            // The drop area's DefaultImage is offered only in the Normal pass, and only when there
            // is a drop area context.
            System.Drawing.Image image = dropArea != null ? dropArea.DefaultImage : null;
            if (image != null && stateToResolve == State.Normal)
            {
                if (ShouldResolve(AppearancePropFlags.Image, ref appearance, ref flags))
                    appearance.Image = image;
            }
        }
        private AppearanceResolutionCallback DropAreaCallback
        {
            get
            {
                if (dropAreaCallback == null)
                    dropAreaCallback = new AppearanceResolutionCallback(this.ResolveDropAreaAppearanceUltimateDefaults);
                return dropAreaCallback;
            }
        }
		#endregion // ResolveDropAreaAppearance

		#region ResolveDropAreaItemAppearance

        /// <summary>
        /// Gathers the item's Appearance, its drop area's ItemAppearance and the grid's
        /// DropAreaItemAppearance, in that order, and resolves them with the item as context. A
        /// null item has no drop area, so only the grid-wide set can apply.
        /// </summary>
        public void ResolveDropAreaItemAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, PivotGridDropAreaItem item, UIStates state, UIRole role)
        {
            PivotGridDropAreaBase dropArea = item != null ? item.DropArea : null;

            List<AppearanceSetBase> appearanceSetsAsList = new List<AppearanceSetBase>();

            if (item != null && item.ShouldSerializeAppearance())
                appearanceSetsAsList.Add(item.Appearance);

            if (dropArea != null && dropArea.ShouldSerializeItemAppearance())
                appearanceSetsAsList.Add(dropArea.ItemAppearance);

            if (this.control.ShouldSerializeDropAreaItemAppearance())
                appearanceSetsAsList.Add(this.control.DropAreaItemAppearance);

            List<State> states = FromUIState(state);

            // Instead of constantly allocating and releasing AppearanceData structs, we
            // check for the main element flag and call the resolve twice - the
            // first time without that flag and the second time only with that flag.
            //
            bool applyToMainElementOnly = ((flags & ApplyToMainElementOnlyFlag) == ApplyToMainElementOnlyFlag);
            flags = flags & ~ApplyToMainElementOnlyFlag;
            // The first pass uses the caller's flags, with the main-element bit already removed,
            // and the full state.
            ResolveAppearance(this.control, appearanceSetsAsList.ToArray(), item, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.DropAreaItemCallback);

            if (applyToMainElementOnly)
            {
                AppearancePropFlags dupFlags = ApplyToMainElementOnlyFlag;

                UltraPivotGrid control = this.control;
                
                // The main-element pass uses only the grid-wide item appearance, and this may be
                // null. A null entry in the array is skipped during the merge.
                AppearanceSetBase appearanceSet = control.ShouldSerializeDropAreaItemAppearance()
                        ? control.DropAreaItemAppearance
                        : null;

                state = UIStates.Normal;
                states = FromUIState(state);
                ResolveAppearance(control, new AppearanceSetBase[] { appearanceSet }, item, ref appearance, ref dupFlags, states, control.ComponentRole, role, state, this.DropAreaItemCallback);
            }
        }

        /// <summary>
        /// Default values for drop area items. Colors come from the table for the current pass. The
        /// horizontal text alignment, the vertical alignments and the gradient style go to the
        /// first pass that reaches them, and trimming is applied only in the Normal pass.
        /// </summary>
        private void ResolveDropAreaItemAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool hotTracking = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;

            Color foreColor = Color.Empty, backColor = Color.Empty, backColor2 = Color.Empty, borderColor = Color.Empty;
            HAlign textHAlign = HAlign.Center;
            VAlign textVAlign = VAlign.Middle;

            DefaultColorsBase defaults = this.GetDefaultColors();
            defaults.GetDropAreaItemColors(stateToResolve, updating, hotTracking, out foreColor, out backColor, out backColor2, out borderColor);
            GradientStyle gradStyle = backColor2.IsEmpty ? GradientStyle.None : GradientStyle.Vertical;
            
            if (!backColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = backColor;
            }
            
            if (!backColor2.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor2, ref appearance, ref flags))
                    appearance.BackColor2 = backColor2;
            }

            if (ShouldResolve(AppearancePropFlags.BackGradientStyle, ref appearance, ref flags))
                appearance.BackGradientStyle = gradStyle;

            // If the fore color was not written in this pass, an updating item copies the color
            // already resolved into ForeColorDisabled. Example: in the normal table while
            // updating, the Updating pass sets ForeColor to GrayText. The Normal pass then cannot
            // set ForeColor again, so it copies GrayText into ForeColorDisabled.
            if (!foreColor.IsEmpty && ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
            {
                appearance.ForeColor = foreColor;
            }
            else if (updating && ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
            {
                appearance.ForeColorDisabled = appearance.ForeColor;
            }

            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }

            if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = textHAlign;

            // Trimming is limited to the Normal pass, so a value customised for another state is
            // never pre-empted here.
            if (stateToResolve == State.Normal)
            {
                if (ShouldResolve(AppearancePropFlags.TextTrimming, ref appearance, ref flags))
                    appearance.TextTrimming = TextTrimming.EllipsisCharacter;
            }

            if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = textVAlign;

            if (ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = HAlign.Left;

            if (ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = VAlign.Middle;
        }

        private AppearanceResolutionCallback DropAreaItemCallback
        {
            get
            {
                if (dropAreaItemCallback == null)
                    dropAreaItemCallback = new AppearanceResolutionCallback(this.ResolveDropAreaItemAppearanceUltimateDefaults);
                return dropAreaItemCallback;
            }
        }
		#endregion // ResolveDropAreaItemAppearance

        #region ResolveDropAreaScrollButtonAppearance

        /// <summary>
        /// Only the drop area's ScrollButtonAppearance is merged. No grid-wide set exists for
        /// scroll buttons here, so the role and the defaults fill the rest.
        /// </summary>
        public void ResolveDropAreaScrollButtonAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, PivotGridDropAreaBase dropArea, UIStates state, UIRole role)
        {
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            if (dropArea != null && dropArea.ShouldSerializeScrollButtonAppearance())
                appearances.Add(dropArea.ScrollButtonAppearance);

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearances.ToArray(), dropArea, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.DropAreaScrollButtonCallback);
        }

        /// <summary>
        /// Default values for drop area scroll buttons. The table supplies back and border colors
        /// per pass, with hot tracking honoured only in the HotTrackingDirect pass.
        /// </summary>
        private void ResolveDropAreaScrollButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool hotTracking = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;

            Color backColor = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
            DefaultColorsBase defaults = this.GetDefaultColors();
            // The table has no fore color output for scroll buttons, so foreColor stays empty and
            // ForeColor is never set by these defaults.
            defaults.GetDropAreaScrollButtonColors(stateToResolve, updating, hotTracking, out backColor, out borderColor);

            if (!backColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = backColor;
            }
            
            if (!foreColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = foreColor;
            }
            
            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }
        }
        private AppearanceResolutionCallback DropAreaScrollButtonCallback
        {
            get
            {
                if (dropAreaScrollButtonCallback == null)
                    dropAreaScrollButtonCallback = new AppearanceResolutionCallback(this.ResolveDropAreaScrollButtonAppearanceUltimateDefaults);
                return dropAreaScrollButtonCallback;
            }
        }
        #endregion // ResolveDropAreaScrollButtonAppearance

        #region ResolveDropAreaRemoveItemButtonAppearance

        /// <summary>
        /// Merges the item's RemoveButtonAppearance and then the drop area's
        /// RemoveItemButtonAppearance. No grid-wide set is included.
        /// </summary>
        public void ResolveDropAreaRemoveItemButtonAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, PivotGridDropAreaItem item, UIStates state, UIRole role)
        {
            PivotGridDropAreaBase dropArea = item != null ? item.DropArea : null;

            List<AppearanceSetBase> appearancesAsList = new List<AppearanceSetBase>();

            if (item != null && item.ShouldSerializeRemoveButtonAppearance())
                appearancesAsList.Add(item.RemoveButtonAppearance);

            if (dropArea != null && dropArea.ShouldSerializeRemoveItemButtonAppearance())
                appearancesAsList.Add(dropArea.RemoveItemButtonAppearance);

            List<State> states = FromUIState(state);
            ResolveAppearance(this.control, appearancesAsList.ToArray(), item, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.DropAreaRemoveItemButtonCallback);
        }

        /// <summary>
        /// Default values for the remove button of a drop area item. The fore, back and border
        /// colors come from the table for the current pass, and empty colors leave the property
        /// open for later passes.
        /// </summary>
        private void ResolveDropAreaRemoveItemButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool hotTracking = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;

            Color backColor = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
            DefaultColorsBase defaults = this.GetDefaultColors();
            defaults.GetDropAreaRemoveItemButtonColors(stateToResolve, updating, hotTracking, out foreColor, out backColor, out borderColor);

            if (!backColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = backColor;
            }
            
            if (!foreColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = foreColor;
            }
            
            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }
        }

        private AppearanceResolutionCallback DropAreaRemoveItemButtonCallback
        {
            get
            {
                if (dropAreaRemoveItemButtonCallback == null)
                    dropAreaRemoveItemButtonCallback = new AppearanceResolutionCallback(this.ResolveDropAreaRemoveItemButtonAppearanceUltimateDefaults);
                return dropAreaRemoveItemButtonCallback;
            }
        }
        #endregion // ResolveDropAreaRemoveItemButtonAppearance

        #region ResolveDropAreaFilterButtonAppearance

        /// <summary>
        /// Merges the item's FilterButtonAppearance and then the filterable drop area's
        /// FilterButtonAppearance. The drop area is used only when it is a
        /// PivotGridFilterableDropAreaBase.
        /// </summary>
        public void ResolveDropAreaItemFilterButtonAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, PivotGridDropAreaFilterableItem item, UIStates state, UIRole role)
        {
            PivotGridFilterableDropAreaBase filterableItem = item != null
                ? item.DropArea as PivotGridFilterableDropAreaBase 
                : null;

            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            if (item != null && item.ShouldSerializeFilterButtonAppearance())
                appearances.Add(item.FilterButtonAppearance);

            if (filterableItem != null && filterableItem.ShouldSerializeFilterButtonAppearance())
                appearances.Add(filterableItem.FilterButtonAppearance);

            List<State> states = FromUIState(state);
            ResolveAppearance(this.control, appearances.ToArray(), item, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.DropAreaItemFilterButtonCallback);
        }

        /// <summary>
        /// Default values for item filter buttons. Unlike most callbacks, these write BackColor and
        /// BorderColor on the first pass that reaches them, whatever the state. The chosen value
        /// depends on whether that pass matches an active state.
        /// </summary>
        private void ResolveDropAreaItemFilterButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool hotTracking = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;

            DefaultColorsBase defaults = this.GetDefaultColors();

            // Example: while hot tracking with updating appearances applied, the Updating pass
            // runs first and sets White, so the hot-track color from the HotTrackingDirect pass is
            // never used.
            if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
            {
                if (hotTracking && stateToResolve == State.HotTrackingDirect)
                    appearance.BackColor = defaults.CellBackColorSelected;
                else
                    appearance.BackColor = Color.White;
            }
            
            // The darker border is used only when the Updating pass is the one that resolves the
            // border. Otherwise ControlText is used.
            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
            {
                if (updating && stateToResolve == State.Updating)
                    appearance.BorderColor = SystemColors.ControlDark;
                else
                    appearance.BorderColor = SystemColors.ControlText;
            }
        }
        private AppearanceResolutionCallback DropAreaItemFilterButtonCallback
        {
            get
            {
                if (dropAreaItemFilterButtonCallback == null)
                    dropAreaItemFilterButtonCallback = new AppearanceResolutionCallback(this.ResolveDropAreaItemFilterButtonAppearanceUltimateDefaults);
                return dropAreaItemFilterButtonCallback;
            }
        }
        #endregion // ResolveDropAreaFilterButtonAppearance

        #region ResolveSortIndicatorAppearance
        /// <summary>
        /// Sort indicators have no appearance sets, so the empty array leaves only the role and the
        /// defaults callback. The header element is passed as context.
        /// </summary>
        public void ResolveSortIndicatorAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, ColumnHeaderUIElement headerElement, UIStates state, UIRole role)
        {
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            List<State> states = FromUIState(state);
            ResolveAppearance(this.control, appearances.ToArray(), headerElement, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.SortIndicatorCallback);
        }

        /// <summary>
        /// Default values for sort indicators. These reuse the drop area scroll-button colors, with
        /// hot tracking always off, so only the Normal pass yields colors in the normal table.
        /// </summary>
        private void ResolveSortIndicatorAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;

            Color backColor = Color.Empty, borderColor = Color.Empty;
            DefaultColorsBase defaults = this.GetDefaultColors();
            // Passing false for hot tracking means the HotTrackingDirect branch of the table is
            // never taken for sort indicators.
            defaults.GetDropAreaScrollButtonColors(stateToResolve, updating, false, out backColor, out borderColor);

            if (!backColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = backColor;
            }
            
            if (!borderColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = borderColor;
            }
        }
        private AppearanceResolutionCallback SortIndicatorCallback
        {
            get
            {
                if (sortIndicatorCallback == null)
                    sortIndicatorCallback = new AppearanceResolutionCallback(this.ResolveSortIndicatorAppearanceUltimateDefaults);
                return sortIndicatorCallback;
            }
        }
        #endregion // ResolveSortIndicatorAppearance

        #region ResolveExpansionIndicatorAppearance
        /// <summary>
        /// Like the sort indicator, this resolves from roles and defaults only, with an empty set
        /// array and the header element as context.
        /// </summary>
        public void ResolveExpansionIndicatorAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, ColumnHeaderUIElement headerElement, UIStates state, UIRole role)
        {
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            List<State> states = FromUIState(state);
            ResolveAppearance(this.control, appearances.ToArray(), headerElement, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.ExpansionIndicatorCallback);
        }

        /// <summary>
        /// Fixed default values for expansion indicators that do not depend on state. The first
        /// pass fills the back and border colors.
        /// </summary>
        private void ResolveExpansionIndicatorAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = SystemColors.ControlDark;
            
            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = Color.White;

            // Passes false for stripBit, so the ThemedElementAlpha flag stays requested after this
            // check. The alpha is set only when an Image has already been resolved into the
            // appearance.
            if (ShouldResolve(AppearancePropFlags.ThemedElementAlpha, ref appearance, ref flags, false) &&
                    appearance.Image is Image)
                    appearance.ThemedElementAlpha = Alpha.UseAlphaLevel;
        }
        private AppearanceResolutionCallback ExpansionIndicatorCallback
        {
            get
            {
                if (expIndicatorCallback == null)
                    expIndicatorCallback = new AppearanceResolutionCallback(this.ResolveExpansionIndicatorAppearanceUltimateDefaults);
                return expIndicatorCallback;
            }
        }
        #endregion // ResolveExpansionIndicatorAppearance

        #region ResolveBusyIndicatorAppearance
        /// <summary>
        /// The busy indicator has no appearance sets and no context object, so null is passed as
        /// context and only the role and the fixed defaults apply.
        /// </summary>
        public void ResolveBusyIndicatorAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, UIStates state, UIRole role)
        {
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();

            List<State> states = FromUIState(state);
            ResolveAppearance(this.control, appearances.ToArray(), null, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.BusyIndicatorCallback);
        }

        /// <summary>
        /// Fixed default values for the busy indicator. The first pass fills each color, whatever
        /// the state.
        /// </summary>
        private void ResolveBusyIndicatorAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = Color.White;

            if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = Color.Lime;

            // The disabled color follows the resolved fore color when one exists, so the indicator
            // keeps the same color when disabled.
            if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                    appearance.ForeColorDisabled = !appearance.ForeColor.IsEmpty ? appearance.ForeColor : Color.Lime;
            
            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
            {
                    appearance.BorderColor = SystemColors.ControlDark;
            }
        }

        private AppearanceResolutionCallback BusyIndicatorCallback
        {
            get
            {
                if (busyIndicatorCallback == null)
                    busyIndicatorCallback = new AppearanceResolutionCallback(this.ResolveBusyIndicatorAppearanceUltimateDefaults);
                return busyIndicatorCallback;
            }
        }
        #endregion // ResolveBusyIndicatorAppearance

        #region ResolveFilterSelectorButtonAppearance

        /// <summary>
        /// Only the grid's FilterSelectorButtonAppearance is merged. The item is passed through as
        /// context.
        /// </summary>
        public void ResolveFilterSelectorButtonAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, PivotGridDropAreaFilterableItem item, UIStates state, UIRole role)
        {
            PivotGridFilterableDropAreaBase dropArea = item != null 
                ? item.DropArea as PivotGridFilterableDropAreaBase
                : null;

            List<AppearanceSetBase> appearancesAsList = new List<AppearanceSetBase>();

            if (this.control.ShouldSerializeFilterSelectorButtonAppearance())
                 appearancesAsList.Add(this.control.FilterSelectorButtonAppearance);

            List<State> states = FromUIState(state);
            ResolveAppearance(this.control, appearancesAsList.ToArray(), item, ref appearance, ref flags, states, this.control.ComponentRole, role, state, this.FilterSelectorButtonCallback);
        }

        /// <summary>
        /// Default values for filter selector buttons. Back and border colors are chosen by which
        /// active state the current pass matches, trying pressed, then hot tracking, then updating.
        /// The alignments, alpha and disabled color are set only in the Normal pass.
        /// </summary>
        private void ResolveFilterSelectorButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool updating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool hotTracking = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            bool pressed = (currentState & UIStates.Pressed) == UIStates.Pressed;
            bool normalState = stateToResolve == State.Normal;
            DefaultColorsBase defaults = this.GetDefaultColors();
            
            // Hot tracking uses the selected cell color at alpha 128, and pressed uses the same
            // color opaque. The first pass that reaches BackColor decides the value.
            if ( ShouldResolve( AppearancePropFlags.BackColor, ref appearance, ref flags ) )
            {
                if (pressed && stateToResolve == State.Pressed)
                    appearance.BackColor = defaults.CellBackColorSelected;
                else if (hotTracking && stateToResolve == State.HotTrackingDirect)
                    appearance.BackColor = Color.FromArgb(128, defaults.CellBackColorSelected);
                else if (updating && stateToResolve == State.Updating)
                    appearance.BackColor = SystemColors.ControlLight;
                else
                    appearance.BackColor = SystemColors.Control;
            }
            
            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
            {
                if (pressed && stateToResolve == State.Pressed)
                    appearance.BorderColor = defaults.HeaderBackColorHasSelectedCell;
                else if (hotTracking && stateToResolve == State.HotTrackingDirect)
                    appearance.BorderColor = defaults.HeaderBackColorHasSelectedCell;
                else
                    appearance.BorderColor = SystemColors.ControlDark;
            }

            // The fore color is chosen only in an Updating pass while updating, or in the Normal
            // pass. Any other pass leaves it empty, so ForeColor stays open.
            Color foreColor = updating && stateToResolve == State.Updating
                ? SystemColors.GrayText
                : normalState ? SystemColors.ControlText : Color.Empty;
    
            if (!foreColor.IsEmpty)
            {
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = foreColor;
            }
            // Every Normal-only property below is resolved last, after all the state-specific
            // passes.
            if (normalState && ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                appearance.ForeColorDisabled = SystemColors.GrayText;
            
            if (normalState && ShouldResolve(AppearancePropFlags.ThemedElementAlpha, ref appearance, ref flags))
                appearance.ThemedElementAlpha = Alpha.UseAlphaLevel;
            
            if (normalState && ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = HAlign.Center;
            
            if (normalState && ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = VAlign.Middle;
            
            if (normalState && ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = HAlign.Left;
            
            if (normalState && ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = VAlign.Middle;
        }
        private AppearanceResolutionCallback FilterSelectorButtonCallback
        {
            get
            {
                if (filterSelectorButtonCallback == null)
                    filterSelectorButtonCallback = new AppearanceResolutionCallback(this.ResolveFilterSelectorButtonAppearanceUltimateDefaults);
                return filterSelectorButtonCallback;
            }
        }
        #endregion // ResolveFilterSelectorButtonAppearance
        #region ResolveFilterSelectorAppearance
        /// <summary>
        /// Resolves the filter selector the same way ResolveControlAppearance resolves the grid,
        /// using the FilterSelector role and the grid's FilterSelectorAppearance. The system-color
        /// fallbacks are always applied, and there is no font or cursor fallback.
        /// </summary>
        public void ResolveFilterSelectorAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags)
        {
            ComponentRole componentRole = this.control.ComponentRole;
            UIRole role = StyleUtils.GetRole(this.control, StyleUtils.Role.FilterSelector);
            
            ResolutionOrderInfo resolutionOrder = componentRole != null
                ? componentRole.GetResolutionOrderInfo()
                : new ResolutionOrderInfo(ResolutionOrder.Default);

            RoleState resState = Infragistics.Win.AppStyling.RoleState.Normal;

            if (role != null && resolutionOrder.UseStyleBefore)
                role.ResolveAppearance(ref appearance, ref flags, resState);

            // Uses FilterSelectorAppearance only if the grid reports it as customised.
            AppearanceBase appearanceToApply = this.control.ShouldSerializeFilterSelectorAppearance() ? this.control.FilterSelectorAppearance : null;

            if (resolutionOrder.UseControlInfo && appearanceToApply != null && appearanceToApply.ShouldSerialize())
                appearanceToApply.MergeData(ref appearance, ref flags);

            // Honor UseStyleAfter 
            if (role != null && resolutionOrder.UseStyleAfter)
                role.ResolveAppearance(ref appearance, ref flags, resState);
            
            // The fallbacks fill only properties that are still requested and have not been set by
            // the role or the appearance.
            if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                appearance.ForeColor = SystemColors.ControlText;

            if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                appearance.ForeColorDisabled = SystemColors.GrayText;

            if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                appearance.BackColor = SystemColors.Control;

            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                appearance.BorderColor = SystemColors.ControlDark;
        }
        #endregion // ResolveFilterSelectorAppearance

        #region Dispose
        /// <summary>
        /// Releases the grid reference. Any resolve method called afterwards reaches the grid
        /// through this field, so calls must stop once this has run.
        /// </summary>
        public void Dispose()
		{
			this.control = null;
		}
		#endregion // Dispose

		#region General Helpers

		#region ShouldResolve
		/// <summary>
		/// Returns true only when every bit of property is requested in flags and the appearance
		/// does not already report the property as set. Example: with flags holding BackColor and
		/// ForeColor and no BackColor set yet, asking for BackColor returns true and leaves flags
		/// holding ForeColor.
		/// </summary>
		internal static bool ShouldResolve(AppearancePropFlags property, ref AppearanceData appearance, ref AppearancePropFlags flags, bool stripBit = true)
		{
			// For a multi-bit mask such as GeneralFontData, all of its bits must be requested for
			// the check to pass.
			if ((property & flags) == property && !appearance.HasPropertyBeenSet(property))
			{
				// Clearing the bit is what makes an earlier state or layer win. Passing false
				// keeps the property requested, so later checks can still pass it.
				if (stripBit)
					flags = flags & ~property;

				return true;
			}
			return false;
		}
		#endregion // ShouldResolve

		#region IsFlagSet
		/// <summary>
		/// True only when every bit of flag is present in flags. Unlike ShouldResolve, this neither
		/// checks the appearance nor changes flags.
		/// </summary>
		internal static bool IsFlagSet(AppearancePropFlags flag, ref AppearancePropFlags flags)
		{
			return ((flag & flags) == flag);
		}
		#endregion //IsFlagSet

		#region HSLToRGB

        /// <summary>
        /// The parameters arrive as hue, saturation, luminance and are passed on as hue, luminance,
        /// saturation, the order used by ColorFromHLS. All three are fractions, as produced by
        /// RGBToHSL.
        /// </summary>
        internal static Color HSLToRGB(float hue, float saturation, float luminance)
        {
            return Infragistics.Shared.XPItemColor.ColorFromHLS(hue, luminance, saturation);
        }

		#endregion //HSLToRGB

        #region RGBToHSL

		/// <summary>
		/// Converts 0–255 channels to hue, saturation and lightness, each between 0 and 1. Example:
		/// pure red (255, 0, 0) gives min 0, max 1 and delta 1, so L is 0.5, S is 1 and H is 0.
		/// Pure green gives H of 0.3333.
		/// </summary>
		internal static void RGBToHSL(byte R, byte G, byte B, out float H, out float S, out float L)
		{
			float fR, fG, fB, fCMin, fCMax, fCDelta;

			// Scales each channel to 0–1 so that the min, max and lightness formulas work on
			// fractions.
			fR = (float)R / 255;
			fG = (float)G / 255;
			fB = (float)B / 255;
			
			fCMin = (float)Math.Min(fR, Math.Min(fG, fB));
			fCMax = (float)Math.Max(fR, Math.Max(fG, fB));
			fCDelta = fCMax - fCMin;


			// Init
			H = 0.0f;
			S = 0.0f;

			// Lightness is the midpoint of the largest and smallest channels. Example: (128, 128,
			// 128) gives about 0.502, with delta 0, so H and S stay 0.
			L = (float)((fCMax + fCMin) / 2);

			// Monochrome colors have no hue or saturation
			if (fCDelta != 0)
			{
				// Saturation divides by the sum of max and min below the midpoint, and by the
				// remaining distance to 2 above it, which keeps S within 0 to 1.
				if (L < 0.5f)
					S = (float)((fCDelta) / (fCMax + fCMin));
				else
					S = (float)((fCDelta) / (2 - fCMax - fCMin));

				// Each channel's distance from the maximum is scaled by delta. The channel that is
				// the maximum gives 0.5, and the difference of the other two gives the offset
				// within its third of the hue circle.
				float fdR = (float)(((fCMax - fR) / 6 + (fCDelta) / 2) / fCDelta);
				float fdG = (float)(((fCMax - fG) / 6 + (fCDelta) / 2) / fCDelta);
				float fdB = (float)(((fCMax - fB) / 6 + (fCDelta) / 2) / fCDelta);

				// The base offset is 0 for red, one third for green and two thirds for blue,
				// whichever channel is largest. On a tie, red is checked first, then green.
				if (fR == fCMax)
					H = fdB - fdG;
				else if (fG == fCMax)
					H = 0.33333333f + fdR - fdB;
				else if (fB == fCMax)
					H = 0.66666667f + fdG - fdR;

				// Wraps the hue back into 0–1. Example: a red-dominant color with more blue than
				// green gives a small negative H, which becomes just under 1.
				if (H < 0)
					H = H + 1;
				if (H > 1)
					H = H - 1;
			}
		}

		#endregion //RGBToHSL

		#region AdjustLuminosity
		/// <summary>
		/// Multiplies lightness by scale and clamps the result to 0–1 while keeping hue and
		/// saturation. Example: L of 0.5 with scale 1.5 gives 0.75, and scale 3 gives 1.5, clamped
		/// to 1.0, which is white. Any negative scale gives 0, which is black.
		/// </summary>
		internal static Color AdjustLuminosity(Color color, float scale)
		{
			float h, s, l;

			AppearanceManager.RGBToHSL(color.R, color.G, color.B, out h, out s, out l);

			l = l * scale;
			l = Math.Min(l, 1.0f);
			l = Math.Max(l, 0.0f);

			return AppearanceManager.HSLToRGB(h, s, l);
		}  
		#endregion //AdjustLuminosity

		#endregion // General Helpers

		#endregion Methods

		#region DefaultColorsBase class

		/// <summary>
		/// Defines the colors the defaults callbacks need. Simple values are properties, and the
		/// state-dependent sets are methods that return Color.Empty for anything they do not set in
		/// a pass. The callbacks skip empty colors, so a subclass can leave properties open for
		/// later passes.
		/// </summary>
		internal abstract class DefaultColorsBase
        {
            public abstract Color ForeColorNormal { get; }
            public abstract Color ForeColorUpdating { get; }
            public abstract Color CellBackColor { get; }
            public abstract Color CellBackColorSelected { get; }
            public abstract Color CellBackColorHotTrackingDirect { get; }
            public abstract Color CellBackColorHotTrackingIndirect { get; }
            public abstract Color CellBorderColor { get; }
            public abstract Color CellBorderColorUpdating { get; }
            public abstract Color HeaderBackColor { get; }
            public abstract Color HeaderBackColorSelected { get; }
            public abstract Color HeaderBorderColorSelected { get; }
            public abstract Color HeaderBackColorHasSelectedCell { get; }
            public abstract Color HeaderBackColorUpdating { get; }
            public abstract Color HeaderBorderColor { get; }
            public abstract Color HeaderBorderColorUpdating { get; }
            public abstract void GetDropAreaColors( State stateToResolve, bool isUpdating, bool isDraggingOver, out Color foreColor, out Color backColor, out Color backColor2 );
            public abstract void GetDropAreaItemColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color foreColor, out Color backColor, out Color backColor2, out Color borderColor );
            public abstract Color DropAreaBorderColor { get; }
            public abstract void GetHeaderBackColorsHotTracking( out Color backColor1, out Color backColor2 );
            public abstract void GetDropAreaScrollButtonColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color backColor, out Color borderColor );
            public abstract void GetDropAreaRemoveItemButtonColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color foreColor, out Color backColor, out Color borderColor );

            // Constant colors that are used regardless of the look and feel.
            public static readonly Color ReallyDarkBlue = Color.FromArgb( 0, 43, 85 );
            public static readonly Color ModerateRed = Color.FromArgb( 0xf0, 0x20, 0x10 );
        }

        #region DefaultColorsNormal

        /// <summary>
        /// Color table used when high contrast is off. It mixes system colors with fixed colors,
        /// and several values derive from others, so changing CellBackColorSelected also changes
        /// the cell hot-tracking colors and the drop area's first back color.
        /// </summary>
        internal class DefaultColorsNormal : DefaultColorsBase
        {
            public override Color ForeColorNormal { get { return SystemColors.ControlText; } }
            public override Color ForeColorUpdating { get { return SystemColors.GrayText; } }
            public override Color CellBackColor { get { return SystemColors.Window; } }
            public override Color CellBackColorSelected { get { return Color.FromArgb( 173, 214, 255 ); } }
            /// <summary>
            /// Both hot-tracking colors are the selected color with reduced alpha: 128 for direct
            /// and 64 for indirect hot tracking.
            /// </summary>
            public override Color CellBackColorHotTrackingDirect { get { return Color.FromArgb( 128, this.CellBackColorSelected ); } }
            public override Color CellBackColorHotTrackingIndirect { get { return Color.FromArgb( 64, this.CellBackColorSelected ); } }
            public override Color HeaderBackColor { get { return SystemColors.Control; } }
            public override Color HeaderBackColorSelected { get { return SystemColors.ControlDark; } }
            public override Color HeaderBorderColorSelected { get { return SystemColors.Control; } }
            public override Color HeaderBackColorHasSelectedCell { get { return Color.FromArgb( 255, 220, 97 ); } }
            public override void GetHeaderBackColorsHotTracking( out Color backColor1, out Color backColor2 )
            { 
                backColor1 = Color.FromArgb( 255, 224, 113 );
                backColor2 = Color.White;
            }
            public override Color HeaderBackColorUpdating { get { return SystemColors.ControlLight; } }
            public override Color CellBorderColor { get { return this.ForeColorNormal; } }
            public override Color HeaderBorderColor { get { return SystemColors.ControlDark; } }
            public override Color CellBorderColorUpdating { get { return SystemColors.ControlDark; } }
            public override Color HeaderBorderColorUpdating { get { return SystemColors.ControlDark; } }
            public override Color DropAreaBorderColor { get { return SystemColors.ControlDarkDark; } }
            /// <summary>
            /// Gives per-pass drop area colors. Updating and DragOver apply only when the matching
            /// flag is active and the pass is for that state, and Normal always gets a two-color
            /// gradient. Every other pass returns all colors empty.
            /// </summary>
            public override void GetDropAreaColors( State stateToResolve, bool isUpdating, bool isDraggingOver, out Color foreColor, out Color backColor, out Color backColor2 )
            {
                foreColor = Color.Empty;
                backColor = Color.Empty;
                backColor2 = Color.Empty;

                Color dragOverBorderColor = Color.White;
                Color normalCodeColor = this.CellBackColorSelected;
                Color normalTextColor = DefaultColorsBase.ReallyDarkBlue;


                if (isUpdating && stateToResolve == State.Updating)
                {
                    foreColor = SystemColors.GrayText;
                    backColor = dragOverBorderColor;
                    backColor2 = SystemColors.Control;
                }
                else if (isDraggingOver && stateToResolve == State.DragOver)
                {
                    // Takes the first hot-tracking header color and then clears the second, so a
                    // drop area being dragged over gets a flat fill rather than a gradient.
                    this.GetHeaderBackColorsHotTracking(out backColor, out backColor2);
                    backColor2 = Color.Empty;
                    foreColor = normalTextColor;  
                }
                else if (stateToResolve == State.Normal)
                {
                    foreColor = normalTextColor;
                    backColor = normalCodeColor;
                    backColor2 = dragOverBorderColor;
                }
            }
            
            /// <summary>
            /// Gives per-pass drop area item colors. Updating gives a transparent back with gray
            /// text and border, hot tracking gives white at alpha 192, and Normal gives a
            /// translucent control-colored back with a fixed fore and border color.
            /// </summary>
            public override void GetDropAreaItemColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color foreColor, out Color backColor, out Color backColor2, out Color borderColor )
            {
                foreColor = Color.Empty;
                backColor = Color.Empty;
                backColor2 = Color.Empty;
                borderColor = Color.Empty;

                // Each branch needs both the active flag and a matching pass, so an Updating pass
                // for an item that is not updating returns empty colors.
                if (isUpdating && stateToResolve == State.Updating)
                {
                    foreColor = SystemColors.GrayText;
                    borderColor = foreColor;
                    backColor = Color.Transparent;
                }
                else if (isHotTracking && stateToResolve == State.HotTrackingDirect)
                {
                    backColor = Color.FromArgb(192, Color.White);

                }
                else if (stateToResolve == State.Normal)
                {
                    foreColor = DefaultColorsBase.ReallyDarkBlue;
                    borderColor = foreColor;
                    backColor = Color.FromArgb(128, SystemColors.Control);
                }
            }
            /// <summary>
            /// Gives scroll-button colors. Hot tracking in its own pass gets the has-selected-cell
            /// header color, and Normal gets ControlDark with a white border. The isUpdating
            /// argument is not read here.
            /// </summary>
            public override void GetDropAreaScrollButtonColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color backColor, out Color borderColor )
            { 
                backColor = Color.Empty;
                borderColor = Color.Empty;

                if (isHotTracking && stateToResolve == State.HotTrackingDirect)
                {
                    backColor = this.HeaderBackColorHasSelectedCell;
                }
                else if (stateToResolve == State.Normal)
                {
                    backColor = SystemColors.ControlDark;
                    borderColor = Color.White;
                }
            }
            /// <summary>
            /// Gives remove-button colors. The fore color changes for updating and for hot
            /// tracking, and Normal also sets a transparent back and border.
            /// </summary>
            public override void GetDropAreaRemoveItemButtonColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color foreColor, out Color backColor, out Color borderColor )
            {
                foreColor = Color.Empty;
                backColor = Color.Empty;
                borderColor = Color.Empty;

                if (isUpdating && stateToResolve == State.Updating)
                {
                    foreColor = SystemColors.GrayText;
                }
                else if (isHotTracking && stateToResolve == State.HotTrackingDirect)
                {
                    foreColor = DefaultColorsBase.ModerateRed;
                }
                else if (stateToResolve == State.Normal)
                {
                    foreColor = SystemColors.ControlDarkDark;
                    borderColor = Color.Transparent;
                    backColor = borderColor;
                }
            }
        }
        #endregion

        #region DefaultColorHC

        /// <summary>
        /// Color table used when high contrast is on. It relies on system text, window and
        /// highlight colors and on black and white. Its methods ignore state and flags and return
        /// the same colors for every pass, so the first pass that reaches each property sets it.
        /// </summary>
        internal class DefaultColorsHC : DefaultColorsBase
        {
            public override Color ForeColorNormal { get { return SystemColors.ControlText; } }
            public override Color ForeColorUpdating { get { return this.ForeColorNormal; } }
            public override Color CellBackColor { get { return SystemColors.Window; } }
            public override Color CellBackColorSelected { get { return SystemColors.Highlight; } }
            /// <summary>
            /// Returning Color.Empty means cell hot tracking sets nothing here, and the indirect
            /// value reuses it, so both hot-tracking passes leave BackColor to later passes.
            /// </summary>
            public override Color CellBackColorHotTrackingDirect { get { return Color.Empty; } }
            public override Color CellBackColorHotTrackingIndirect { get { return this.CellBackColorHotTrackingDirect; } }
            public override Color HeaderBackColor { get { return this.CellBackColor; } }
            public override Color HeaderBackColorUpdating { get { return this.HeaderBackColor; } }
            public override Color HeaderBorderColorSelected { get { return Color.Black; } }
            public override Color HeaderBackColorSelected { get { return SystemColors.Highlight; } }
            public override Color CellBorderColor { get { return this.ForeColorNormal; } }
            public override Color HeaderBorderColor { get { return this.CellBorderColor; } }
            public override Color CellBorderColorUpdating { get { return this.CellBorderColor; } }
            public override Color HeaderBorderColorUpdating { get { return this.CellBorderColorUpdating; } }
            public override Color HeaderBackColorHasSelectedCell { get { return this.HeaderBackColor; } }
            public override void GetHeaderBackColorsHotTracking( out Color backColor1, out Color backColor2 )
            { 
                backColor1 = Color.Empty;
                backColor2 = Color.Empty;
            }
            public override Color DropAreaBorderColor { get { return Color.Black; } }
            /// <summary>
            /// The same black-on-white colors are returned for every state, with no second color,
            /// so drop areas never get a gradient in high contrast.
            /// </summary>
            public override void GetDropAreaColors( State stateToResolve, bool isUpdating, bool isDraggingOver, out Color foreColor, out Color backColor, out Color backColor2 )
            {
                foreColor = Color.Black;
                backColor = Color.White;
                backColor2 = Color.Empty;
            }
            public override void GetDropAreaItemColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color foreColor, out Color backColor, out Color backColor2, out Color borderColor )
            {
                foreColor = Color.Black;
                borderColor = Color.Black;
                backColor = Color.White;
                backColor2 = Color.Empty;
            }
            public override void GetDropAreaScrollButtonColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color backColor, out Color borderColor )
            { 
                backColor = Color.White;
                borderColor = Color.Black;
            }
            public override void GetDropAreaRemoveItemButtonColors( State stateToResolve, bool isUpdating, bool isHotTracking, out Color foreColor, out Color backColor, out Color borderColor )
            { 
                foreColor = Color.Black;
                backColor = Color.White;
                borderColor = foreColor;
            }
        }

		#endregion // DefaultColorsHC
        #endregion // DefaultColorsBase class

        #region Member variables

        // Flag marking properties that only apply to the main element; it is resolved in a second pass.
        private const AppearancePropFlags ApplyToMainElementOnlyFlag = (AppearancePropFlags)0x2000000;

        /// <summary>
        /// Both tables are created once per manager, and GetDefaultColors chooses between them on
        /// each call.
        /// </summary>
        private DefaultColorsNormal defaultColors = new DefaultColorsNormal();
        private DefaultColorsHC defaultColorsHC = new DefaultColorsHC();
        /// <summary>
        /// Owning grid, read by every resolve method and cleared by Dispose.
        /// </summary>
        private UltraPivotGrid control;
		/// <summary>
		/// Each callback field below holds a delegate to one ultimate-defaults method. Each is
		/// created on first use by its property and reused afterwards.
		/// </summary>
		private AppearanceResolutionCallback cellCallback;
        private AppearanceResolutionCallback headerCallback;
		private AppearanceResolutionCallback dropAreaCallback;
		private AppearanceResolutionCallback dropAreaItemCallback;
		private AppearanceResolutionCallback dropAreaScrollButtonCallback;
		private AppearanceResolutionCallback dropAreaRemoveItemButtonCallback;
		private AppearanceResolutionCallback dropAreaItemFilterButtonCallback;
		private AppearanceResolutionCallback sortIndicatorCallback;
		private AppearanceResolutionCallback busyIndicatorCallback;
		private AppearanceResolutionCallback expIndicatorCallback;
		private AppearanceResolutionCallback filterSelectorButtonCallback;

        #endregion Member variables
    }
}
