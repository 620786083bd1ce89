// Stand-in: the grid's SimplePanel, its PanelUIElement and the ColumnHeaderUIElement, which no file
// of the part holds. Compiled into the part's own assembly. The panel paints its back and border colours,
// resolved from its owner's appearance, then the grid's control appearance.
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid.UIElements;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
	/// <summary>The element of a SimplePanel: it resolves the panel's appearance.</summary>
	public class PanelUIElement : UIElement
	{
		/// <summary>Lets the panel's owner merge its own appearance first.</summary>
		public delegate void InitAppearanceDelegate(ref AppearanceData appearance, ref AppearancePropFlags flags, UIStates state);

		private readonly UltraPivotGrid grid;
		private readonly UIRole role;
		private readonly InitAppearanceDelegate initAppearance;

		internal PanelUIElement(Control panel, UltraPivotGrid grid, UIRole role, InitAppearanceDelegate initAppearance)
			: base(panel, panel.ClientRectangle)
		{
			this.grid = grid;
			this.role = role;
			this.initAppearance = initAppearance;
		}

		/// <summary>The owner's appearance, then the role, then the grid's control appearance or the system colours.</summary>
		internal void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags)
		{
			if (this.initAppearance != null)
				this.initAppearance(ref appearance, ref flags, UIStates.Normal);

			if (this.role != null)
				this.role.ResolveAppearance(ref appearance, ref flags, RoleState.Normal);

			if (this.grid != null)
				this.grid.AppearanceManager.ResolveControlAppearance(ref appearance, ref flags);

			if (Internal.AppearanceManager.ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
				appearance.BackColor = SystemColors.Control;

			if (Internal.AppearanceManager.ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
				appearance.BorderColor = SystemColors.ControlDark;
		}
	}

	public class ColumnHeaderUIElement : UIElement
	{
		public ColumnHeaderUIElement(UltraPivotGrid grid, Rectangle rect)
			: base(grid, rect)
		{
		}
	}
}

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	/// <summary>A panel that paints the appearance its element resolves.</summary>
	internal class SimplePanel : Panel
	{
		private PanelUIElement element;
		private Color borderColor;

		public void Initialize(UltraPivotGrid grid, UIRole role, PanelUIElement.InitAppearanceDelegate initAppearance)
		{
			this.element = new PanelUIElement(this, grid, role, initAppearance);
			this.DirtyView(true, true);
		}

		/// <summary>Resolves the appearance again and, when invalidate is set, repaints.</summary>
		public void DirtyView(bool resolveAppearance, bool invalidate)
		{
			if (resolveAppearance && this.element != null)
			{
				AppearanceData appearance = new AppearanceData();
				AppearancePropFlags flags = AppearancePropFlags.BackColor | AppearancePropFlags.BorderColor;
				this.element.ResolveAppearance(ref appearance, ref flags);
				this.BackColor = appearance.BackColor;
				this.borderColor = appearance.BorderColor;
			}

			if (invalidate)
				this.Invalidate();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);

			if (!this.borderColor.IsEmpty)
			{
				using (Pen pen = new Pen(this.borderColor))
					e.Graphics.DrawRectangle(pen, 0, 0, this.Width - 1, this.Height - 1);
			}
		}
	}
}
