// Stand-in: replaces UIStates, UIElement, ValueListItem and DragImageManager of the outside library
// behind the namespace Infragistics.Win. Written from the pivot grid part's calls only.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
	/// <summary>The states an element of the user interface can be in at once.</summary>
	[Flags]
	public enum UIStates
	{
		Normal = 0,
		Active = 1 << 0,
		Selected = 1 << 1,
		HotTrackingDirect = 1 << 2,
		HotTrackingIndirect = 1 << 3,
		Pressed = 1 << 4,
		Expanded = 1 << 5,
		Editing = 1 << 6,
		HasSelectedCell = 1 << 7,
		DragOver = 1 << 8,
		Updating = 1 << 9,
	}

	public enum DropDownStyle { DropDown, DropDownList }

	/// <summary>A drawn part of a control: the control and the rectangle it takes there.</summary>
	public class UIElement
	{
		public UIElement(Control control, Rectangle rect)
		{
			this.Control = control;
			this.Rect = rect;
		}

		public Control Control { get; private set; }
		public Rectangle Rect { get; private set; }
	}

	/// <summary>An item of a value list: the value it stands for and the text shown for it.</summary>
	public class ValueListItem
	{
		public ValueListItem(object dataValue, string displayText)
		{
			this.DataValue = dataValue;
			this.DisplayText = displayText;
		}

		public object DataValue { get; private set; }
		public string DisplayText { get; private set; }

		public override string ToString()
		{
			return this.DisplayText;
		}
	}

	public class ValueListItemsCollection : Collection<ValueListItem>
	{
		public ValueListItem Add(object dataValue, string displayText)
		{
			ValueListItem item = new ValueListItem(dataValue, displayText);
			this.Add(item);
			return item;
		}
	}

	/// <summary>
	/// Shows a picture of the dragged element beside the mouse pointer while a drag goes on. The
	/// picture is kept off the pointer, so the window under the pointer stays the drop target.
	/// </summary>
	public class DragImageManager : IDisposable
	{
		private static readonly Size PointerOffset = new Size(16, 16);
		private Bitmap image;
		private Form window;

		public void Initialize(UIElement element)
		{
			this.HideDragImage();
			if (this.image != null)
				this.image.Dispose();

			Rectangle rect = element.Rect;
			this.image = new Bitmap(Math.Max(1, rect.Width), Math.Max(1, rect.Height));
			using (Bitmap whole = new Bitmap(Math.Max(1, element.Control.Width), Math.Max(1, element.Control.Height)))
			using (Graphics g = Graphics.FromImage(this.image))
			{
				element.Control.DrawToBitmap(whole, new Rectangle(Point.Empty, whole.Size));
				g.DrawImage(whole, new Rectangle(Point.Empty, rect.Size), rect, GraphicsUnit.Pixel);
			}
		}

		public void ShowDragImage(Point screenLocation)
		{
			if (this.image == null)
				return;

			if (this.window == null)
			{
				this.window = new Form();
				this.window.FormBorderStyle = FormBorderStyle.None;
				this.window.ShowInTaskbar = false;
				this.window.StartPosition = FormStartPosition.Manual;
				this.window.TopMost = true;
			}

			this.window.BackgroundImage = this.image;
			this.window.Bounds = new Rectangle(screenLocation + PointerOffset, this.image.Size);
			if (!this.window.Visible)
				this.window.Show();
		}

		public void HideDragImage()
		{
			if (this.window != null && this.window.Visible)
				this.window.Hide();
		}

		public void Dispose()
		{
			if (this.window != null)
				this.window.Dispose();
			if (this.image != null)
				this.image.Dispose();
			this.window = null;
			this.image = null;
		}
	}
}
