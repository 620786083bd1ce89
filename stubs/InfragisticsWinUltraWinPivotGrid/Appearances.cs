// Stand-in: the grid's appearance sets and states, which no file of the part holds. Compiled into
// the part's own assembly.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>The states an appearance set holds an appearance for.</summary>
	public enum State
	{
		Normal,
		Active,
		HotTrackingDirect,
		HotTrackingIndirect,
		Selected,
		Pressed,
		Expanded,
		Editing,
		HasSelectedCell,
		DragOver,
		Updating,
	}

	/// <summary>The states of a cell, with the values of the same UIStates.</summary>
	[System.Flags]
	public enum CellStates
	{
		Normal = UIStates.Normal,
		Selected = UIStates.Selected,
		HotTrackingDirect = UIStates.HotTrackingDirect,
		HotTrackingIndirect = UIStates.HotTrackingIndirect,
		Updating = UIStates.Updating,
	}

	public delegate void AppearanceResolutionCallback(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState);

	/// <summary>One appearance for each state, made on first use.</summary>
	public class AppearanceSetBase
	{
		private readonly Dictionary<State, AppearanceBase> appearances = new Dictionary<State, AppearanceBase>();

		public AppearanceBase this[State state]
		{
			get
			{
				AppearanceBase appearance;
				if (!this.appearances.TryGetValue(state, out appearance))
					this.appearances[state] = appearance = new Appearance();
				return appearance;
			}
		}

		public bool ShouldSerialize()
		{
			foreach (AppearanceBase appearance in this.appearances.Values)
			{
				if (appearance.ShouldSerialize())
					return true;
			}
			return false;
		}

		public bool ShouldSerialize(State state)
		{
			AppearanceBase appearance;
			return this.appearances.TryGetValue(state, out appearance) && appearance.ShouldSerialize();
		}

		internal static AppearanceSetBase Get(ref AppearanceSetBase set)
		{
			if (set == null)
				set = new AppearanceSetBase();
			return set;
		}

		internal static bool IsSet(AppearanceSetBase set)
		{
			return set != null && set.ShouldSerialize();
		}
	}
}
