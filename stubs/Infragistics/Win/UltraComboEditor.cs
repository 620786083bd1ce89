// Stand-in: replaces the combo editor of the outside library behind the namespace
// Infragistics.Win.UltraWinEditors, as a plain WinForms control around a ComboBox. Written from the
// pivot grid part's calls only.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>A combo box of value list items, each standing for a data value.</summary>
	public class UltraComboEditor : Control, ISupportInitialize
	{
		private readonly ComboBox combo = new ComboBox();
		private readonly ValueListItemsCollectionView items;
		private AppearanceHolder appearanceHolder;

		public UltraComboEditor()
		{
			this.combo.Dock = DockStyle.Fill;
			this.combo.DropDownStyle = ComboBoxStyle.DropDown;
			this.combo.DrawMode = DrawMode.OwnerDrawFixed;
			this.combo.DrawItem += this.OnComboDrawItem;
			this.combo.SelectedIndexChanged += (sender, e) => this.OnSelectionChanged(EventArgs.Empty);
			this.Controls.Add(this.combo);
			this.items = new ValueListItemsCollectionView(this.combo);
		}

		public event EventHandler SelectionChanged;

		public DropDownStyle DropDownStyle
		{
			get { return this.combo.DropDownStyle == ComboBoxStyle.DropDownList ? DropDownStyle.DropDownList : DropDownStyle.DropDown; }
			set { this.combo.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
		}

		/// <summary>The prompt shown, greyed, while nothing is selected.</summary>
		public string NullText { get; set; }

		public ValueListItemsCollection Items
		{
			get { return this.items; }
		}

		public ValueListItem SelectedItem
		{
			get { return this.combo.SelectedItem as ValueListItem; }
		}

		public int SelectedIndex
		{
			get { return this.combo.SelectedIndex; }
			set { this.combo.SelectedIndex = value; }
		}

		/// <summary>The data value of the selected item; setting it selects the item of that value.</summary>
		public object Value
		{
			get { return this.SelectedItem != null ? this.SelectedItem.DataValue : null; }
			set
			{
				int index = -1;
				for (int i = 0; i < this.items.Count && index < 0; i++)
				{
					if (object.Equals(this.items[i].DataValue, value))
						index = i;
				}
				this.combo.SelectedIndex = index;
			}
		}

		/// <summary>The shown text; setting it selects the item shown with that text, if any.</summary>
		public override string Text
		{
			get { return this.combo.Text; }
			set { this.combo.Text = value; }
		}

		public AppearanceBase Appearance
		{
			get
			{
				if (this.appearanceHolder == null)
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.OnAppearanceChanged;
				}
				return this.appearanceHolder.Appearance;
			}
		}

		void ISupportInitialize.BeginInit()
		{
			this.SuspendLayout();
		}

		void ISupportInitialize.EndInit()
		{
			this.ResumeLayout();
		}

		protected virtual void OnSelectionChanged(EventArgs e)
		{
			EventHandler handler = this.SelectionChanged;
			if (handler != null)
				handler(this, e);
		}

		private void OnComboDrawItem(object sender, DrawItemEventArgs e)
		{
			e.DrawBackground();
			string text = e.Index >= 0 ? this.items[e.Index].DisplayText : this.NullText;
			Color color = e.Index >= 0 ? e.ForeColor : SystemColors.GrayText;
			TextRenderer.DrawText(e.Graphics, text, e.Font, e.Bounds, color, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
		}

		private void OnAppearanceChanged(PropChangeInfo propChange)
		{
			if (this.Appearance.ForeColor.IsEmpty)
				this.combo.ResetForeColor();
			else
				this.combo.ForeColor = this.Appearance.ForeColor;
		}

		/// <summary>The items, kept in step with the inner combo box's list.</summary>
		private class ValueListItemsCollectionView : ValueListItemsCollection
		{
			private readonly ComboBox combo;

			public ValueListItemsCollectionView(ComboBox combo)
			{
				this.combo = combo;
			}

			protected override void InsertItem(int index, ValueListItem item)
			{
				base.InsertItem(index, item);
				this.combo.Items.Insert(index, item);
			}

			protected override void RemoveItem(int index)
			{
				base.RemoveItem(index);
				this.combo.Items.RemoveAt(index);
			}

			protected override void SetItem(int index, ValueListItem item)
			{
				base.SetItem(index, item);
				this.combo.Items[index] = item;
			}

			protected override void ClearItems()
			{
				base.ClearItems();
				this.combo.Items.Clear();
			}
		}
	}
}
