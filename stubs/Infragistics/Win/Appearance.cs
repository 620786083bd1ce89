// Stand-in: replaces the appearance types of the outside library behind the namespace
// Infragistics.Win (AppearanceData, AppearanceBase, AppearanceHolder, AppearancePropFlags, FontData
// and the enums they use). Written from the pivot grid part's calls only.
using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
	/// <summary>One bit for each appearance property.</summary>
	[Flags]
	public enum AppearancePropFlags
	{
		/// <summary>
		/// In this stub the enum holds only these fifteen flags, one bit each from 0 to 14, which
		/// Each walks; the library's enum names many more appearance properties.
		/// </summary>
		ForeColor = 1 << 0,
		ForeColorDisabled = 1 << 1,
		BackColor = 1 << 2,
		BackColor2 = 1 << 3,
		BackGradientStyle = 1 << 4,
		BorderColor = 1 << 5,
		Cursor = 1 << 6,
		GeneralFontData = 1 << 7,
		Image = 1 << 8,
		ImageHAlign = 1 << 9,
		ImageVAlign = 1 << 10,
		TextHAlign = 1 << 11,
		TextVAlign = 1 << 12,
		TextTrimming = 1 << 13,
		ThemedElementAlpha = 1 << 14,
	}

	public enum DefaultableBoolean { Default, True, False }
	public enum HAlign { Default, Left, Center, Right }
	public enum VAlign { Default, Top, Middle, Bottom }
	public enum GradientStyle { Default, None, Vertical, Horizontal }
	public enum TextTrimming { Default, None, Character, EllipsisCharacter }
	public enum Alpha { Default, Opaque, Transparent, UseAlphaLevel }

	/// <summary>The font facets of an appearance; a facet left at its default is unset.</summary>
	public class FontData
	{
		public DefaultableBoolean Bold { get; set; }
		public DefaultableBoolean Italic { get; set; }
		public DefaultableBoolean Strikeout { get; set; }
		public DefaultableBoolean Underline { get; set; }
		public string Name { get; set; }
		public float SizeInPoints { get; set; }

		public bool ShouldSerialize()
		{
			return this.Bold != DefaultableBoolean.Default || this.Italic != DefaultableBoolean.Default
				|| this.Strikeout != DefaultableBoolean.Default || this.Underline != DefaultableBoolean.Default
				|| !string.IsNullOrEmpty(this.Name) || this.SizeInPoints > 0;
		}

		/// <summary>Copies each facet set in source.</summary>
		internal void MergeFrom(FontData source)
		{
			if (source.Bold != DefaultableBoolean.Default) this.Bold = source.Bold;
			if (source.Italic != DefaultableBoolean.Default) this.Italic = source.Italic;
			if (source.Strikeout != DefaultableBoolean.Default) this.Strikeout = source.Strikeout;
			if (source.Underline != DefaultableBoolean.Default) this.Underline = source.Underline;
			if (!string.IsNullOrEmpty(source.Name)) this.Name = source.Name;
			if (source.SizeInPoints > 0) this.SizeInPoints = source.SizeInPoints;
		}
	}

	/// <summary>
	/// The resolved values of an appearance. A property counts as set once it holds a value other
	/// than its default (an empty colour, a Default enum value, no image or cursor, no font facet).
	/// </summary>
	public struct AppearanceData
	{
		private FontData fontData;

		public Color ForeColor { get; set; }
		public Color ForeColorDisabled { get; set; }
		public Color BackColor { get; set; }
		public Color BackColor2 { get; set; }
		public GradientStyle BackGradientStyle { get; set; }
		public Color BorderColor { get; set; }
		public Cursor Cursor { get; set; }
		public Image Image { get; set; }
		public HAlign ImageHAlign { get; set; }
		public VAlign ImageVAlign { get; set; }
		public HAlign TextHAlign { get; set; }
		public VAlign TextVAlign { get; set; }
		public TextTrimming TextTrimming { get; set; }
		public Alpha ThemedElementAlpha { get; set; }

		public FontData FontData
		{
			get
			{
				if (this.fontData == null)
					this.fontData = new FontData();
				return this.fontData;
			}
		}

		/// <summary>True when every property named in flags has been set.</summary>
		public bool HasPropertyBeenSet(AppearancePropFlags flags)
		{
			foreach (AppearancePropFlags property in Each(flags))
			{
				if (!this.IsSet(property))
					return false;
			}
			return true;
		}

		/// <summary>Copies each property requested in flags that this data has set, and clears its flag.</summary>
		internal void MergeInto(ref AppearanceData target, ref AppearancePropFlags flags)
		{
			foreach (AppearancePropFlags property in Each(flags))
			{
				if (!this.IsSet(property))
					continue;

				switch (property)
				{
					case AppearancePropFlags.ForeColor: target.ForeColor = this.ForeColor; break;
					case AppearancePropFlags.ForeColorDisabled: target.ForeColorDisabled = this.ForeColorDisabled; break;
					case AppearancePropFlags.BackColor: target.BackColor = this.BackColor; break;
					case AppearancePropFlags.BackColor2: target.BackColor2 = this.BackColor2; break;
					case AppearancePropFlags.BackGradientStyle: target.BackGradientStyle = this.BackGradientStyle; break;
					case AppearancePropFlags.BorderColor: target.BorderColor = this.BorderColor; break;
					case AppearancePropFlags.Cursor: target.Cursor = this.Cursor; break;
					case AppearancePropFlags.GeneralFontData: target.FontData.MergeFrom(this.fontData); break;
					case AppearancePropFlags.Image: target.Image = this.Image; break;
					case AppearancePropFlags.ImageHAlign: target.ImageHAlign = this.ImageHAlign; break;
					case AppearancePropFlags.ImageVAlign: target.ImageVAlign = this.ImageVAlign; break;
					case AppearancePropFlags.TextHAlign: target.TextHAlign = this.TextHAlign; break;
					case AppearancePropFlags.TextVAlign: target.TextVAlign = this.TextVAlign; break;
					case AppearancePropFlags.TextTrimming: target.TextTrimming = this.TextTrimming; break;
					case AppearancePropFlags.ThemedElementAlpha: target.ThemedElementAlpha = this.ThemedElementAlpha; break;
				}

				flags &= ~property;
			}
		}

		internal bool HasAnyPropertyBeenSet()
		{
			foreach (AppearancePropFlags property in Each((AppearancePropFlags)(-1)))
			{
				if (this.IsSet(property))
					return true;
			}
			return false;
		}

		private bool IsSet(AppearancePropFlags property)
		{
			switch (property)
			{
				case AppearancePropFlags.ForeColor: return !this.ForeColor.IsEmpty;
				case AppearancePropFlags.ForeColorDisabled: return !this.ForeColorDisabled.IsEmpty;
				case AppearancePropFlags.BackColor: return !this.BackColor.IsEmpty;
				case AppearancePropFlags.BackColor2: return !this.BackColor2.IsEmpty;
				case AppearancePropFlags.BackGradientStyle: return this.BackGradientStyle != GradientStyle.Default;
				case AppearancePropFlags.BorderColor: return !this.BorderColor.IsEmpty;
				case AppearancePropFlags.Cursor: return this.Cursor != null;
				case AppearancePropFlags.GeneralFontData: return this.fontData != null && this.fontData.ShouldSerialize();
				case AppearancePropFlags.Image: return this.Image != null;
				case AppearancePropFlags.ImageHAlign: return this.ImageHAlign != HAlign.Default;
				case AppearancePropFlags.ImageVAlign: return this.ImageVAlign != VAlign.Default;
				case AppearancePropFlags.TextHAlign: return this.TextHAlign != HAlign.Default;
				case AppearancePropFlags.TextVAlign: return this.TextVAlign != VAlign.Default;
				case AppearancePropFlags.TextTrimming: return this.TextTrimming != TextTrimming.Default;
				case AppearancePropFlags.ThemedElementAlpha: return this.ThemedElementAlpha != Alpha.Default;
				default: return false;
			}
		}

		private static System.Collections.Generic.IEnumerable<AppearancePropFlags> Each(AppearancePropFlags flags)
		{
			for (int bit = 0; bit <= 14; bit++) // ThemedElementAlpha is the highest bit
			{
				AppearancePropFlags property = (AppearancePropFlags)(1 << bit);
				if ((flags & property) == property)
					yield return property;
			}
		}
	}

	/// <summary>An appearance: the properties a user sets, merged into resolved data on demand.</summary>
	public abstract class AppearanceBase
	{
		private AppearanceData data;

		internal event SubObjectPropChangeEventHandler PropChanged;

		/// <summary>
		/// Only ForeColor, ForeColorDisabled, BackColor and BorderColor can be set on an appearance
		/// in this stub, unlike the library's appearance, which also sets gradients, images,
		/// alignments and fonts. Every other field of data stays at its default, so IsSet finds it
		/// unset and MergeData never copies it.
		/// </summary>
		public Color ForeColor { get { return this.data.ForeColor; } set { this.data.ForeColor = value; this.OnChanged("ForeColor"); } }
		public Color ForeColorDisabled { get { return this.data.ForeColorDisabled; } set { this.data.ForeColorDisabled = value; this.OnChanged("ForeColorDisabled"); } }
		public Color BackColor { get { return this.data.BackColor; } set { this.data.BackColor = value; this.OnChanged("BackColor"); } }
		public Color BorderColor { get { return this.data.BorderColor; } set { this.data.BorderColor = value; this.OnChanged("BorderColor"); } }

		/// <summary>Copies each property requested in flags that this appearance sets, and clears its flag.</summary>
		public void MergeData(ref AppearanceData appearance, ref AppearancePropFlags flags)
		{
			this.data.MergeInto(ref appearance, ref flags);
		}

		/// <summary>True when any property is set.</summary>
		public bool ShouldSerialize()
		{
			return this.data.HasAnyPropertyBeenSet();
		}

		public void Reset()
		{
			this.data = new AppearanceData();
			this.OnChanged(null);
		}

		private void OnChanged(string propertyName)
		{
			SubObjectPropChangeEventHandler handler = this.PropChanged;
			if (handler != null)
				handler(new PropChangeInfo(this, propertyName));
		}
	}

	public class Appearance : AppearanceBase
	{
	}

	/// <summary>Holds an appearance made on first use, and passes on its change notices.</summary>
	public class AppearanceHolder
	{
		private AppearanceBase appearance;

		public event SubObjectPropChangeEventHandler SubObjectPropChanged;

		public AppearanceBase Appearance
		{
			get
			{
				if (this.appearance == null)
					this.Appearance = new Appearance();
				return this.appearance;
			}
			set
			{
				if (this.appearance != null)
					this.appearance.PropChanged -= this.OnPropChanged;

				this.appearance = value;

				if (this.appearance != null)
					this.appearance.PropChanged += this.OnPropChanged;

				this.OnPropChanged(new PropChangeInfo(this, "Appearance"));
			}
		}

		public bool HasAppearance
		{
			get { return this.appearance != null; }
		}

		public bool ShouldSerialize()
		{
			return this.appearance != null && this.appearance.ShouldSerialize();
		}

		public void Reset()
		{
			if (this.appearance != null)
				this.appearance.Reset();
		}

		private void OnPropChanged(PropChangeInfo propChange)
		{
			SubObjectPropChangeEventHandler handler = this.SubObjectPropChanged;
			if (handler != null)
				handler(propChange);
		}
	}
}
