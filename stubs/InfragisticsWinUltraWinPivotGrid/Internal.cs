// Stand-in: the grid's style role lookup and its strings, which no file of the part holds.
// Compiled into the part's own assembly. No style library is loaded: a role comes from the roles
// that the grid's ComponentRole was given in code.
using Infragistics.Win.AppStyling;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	internal static class StyleUtils
	{
		internal enum Role { PivotGrid, FilterSelector }

		/// <summary>The control's style role of that name; none while the control has no styling.</summary>
		internal static UIRole GetRole(UltraPivotGrid control, Role role)
		{
			return control.ComponentRole != null ? control.ComponentRole.GetRole(role.ToString()) : null;
		}
	}
}

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>The grid's strings.</summary>
	internal static class SR
	{
		private static readonly System.Collections.Generic.Dictionary<string, string> Strings = new System.Collections.Generic.Dictionary<string, string>
		{
			{ "Select_A_Catalog", "Select a catalog" },
			{ "Select_A_Cube", "Select a cube" },
		};

		public static string GetString(string name)
		{
			string text;
			return Strings.TryGetValue(name, out text) ? text : name;
		}
	}
}
