// Stand-in: replaces the style roles of the outside library behind the namespace
// Infragistics.Win.AppStyling (UIRole, ComponentRole, ResolutionOrder, ResolutionOrderInfo,
// RoleState). No style library is loaded here: a component's roles are filled in code. Written
// from the pivot grid part's calls only.
using System.Collections.Generic;

namespace Infragistics.Win.AppStyling
{
	public enum RoleState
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

	/// <summary>Where a style's appearances stand against the control's own.</summary>
	public enum ResolutionOrder
	{
		/// <summary>The same as ControlThenStyle.</summary>
		Default,
		ControlThenStyle,
		StyleThenControl,
		ControlOnly,
		StyleOnly,
	}

	public struct ResolutionOrderInfo
	{
		public ResolutionOrderInfo(ResolutionOrder order)
			: this()
		{
			this.UseStyleBefore = order == ResolutionOrder.StyleThenControl || order == ResolutionOrder.StyleOnly;
			this.UseControlInfo = order != ResolutionOrder.StyleOnly;
			this.UseStyleAfter = order == ResolutionOrder.Default || order == ResolutionOrder.ControlThenStyle;
		}

		public bool UseStyleBefore { get; private set; }
		public bool UseControlInfo { get; private set; }
		public bool UseStyleAfter { get; private set; }
	}

	/// <summary>A style role: one appearance for each role state it styles.</summary>
	public class UIRole
	{
		private readonly Dictionary<RoleState, AppearanceBase> appearances = new Dictionary<RoleState, AppearanceBase>();

		public AppearanceBase this[RoleState state]
		{
			get
			{
				AppearanceBase appearance;
				if (!this.appearances.TryGetValue(state, out appearance))
					this.appearances[state] = appearance = new Appearance();
				return appearance;
			}
		}

		public void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, RoleState state)
		{
			AppearanceBase stateAppearance;
			if (this.appearances.TryGetValue(state, out stateAppearance))
				stateAppearance.MergeData(ref appearance, ref flags);
		}
	}

	/// <summary>A component's styling: its resolution order and its roles by name.</summary>
	public class ComponentRole
	{
		private readonly Dictionary<string, UIRole> roles = new Dictionary<string, UIRole>();

		public ComponentRole(ResolutionOrder resolutionOrder)
		{
			this.ResolutionOrder = resolutionOrder;
		}

		public ResolutionOrder ResolutionOrder { get; set; }

		public ResolutionOrderInfo GetResolutionOrderInfo()
		{
			return new ResolutionOrderInfo(this.ResolutionOrder);
		}

		public UIRole GetRole(string name)
		{
			UIRole role;
			if (!this.roles.TryGetValue(name, out role))
				this.roles[name] = role = new UIRole();
			return role;
		}
	}
}
