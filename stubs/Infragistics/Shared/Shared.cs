// Stand-in: replaces the outside library behind the namespace Infragistics.Shared (localized
// property attributes, the "cannot modify" exception, property change notices and the HLS colour
// helper). Written from the pivot grid part's calls only.
using System;
using System.ComponentModel;
using System.Drawing;

namespace Infragistics.Shared
{
	/// <summary>A property description named by its resource key; the key is the text shown.</summary>
	[AttributeUsage(AttributeTargets.All)]
	public class LocalizedDescriptionAttribute : DescriptionAttribute
	{
		public LocalizedDescriptionAttribute(string key) : base(key) { }
	}

	/// <summary>A property category named by its resource key; the key is the text shown.</summary>
	[AttributeUsage(AttributeTargets.All)]
	public class LocalizedCategoryAttribute : CategoryAttribute
	{
		public LocalizedCategoryAttribute(string key) : base(key) { }
	}

	/// <summary>Thrown when an object is asked to change while it can't be changed.</summary>
	public class CannotModifyObjectException : InvalidOperationException
	{
		public CannotModifyObjectException(string objectName)
			: base(objectName + " cannot be modified while an operation is in progress.") { }
	}

	/// <summary>Tells which object changed which property.</summary>
	public class PropChangeInfo
	{
		public PropChangeInfo(object source, string propertyName)
		{
			this.Source = source;
			this.PropertyName = propertyName;
		}

		public object Source { get; private set; }
		public string PropertyName { get; private set; }
	}

	public delegate void SubObjectPropChangeEventHandler(PropChangeInfo propChange);

	public static class XPItemColor
	{
		/// <summary>The colour of hue, luminance and saturation, each from 0 to 1.</summary>
		public static Color ColorFromHLS(float hue, float luminance, float saturation)
		{
			if (saturation == 0)
				return Color.FromArgb(ToByte(luminance), ToByte(luminance), ToByte(luminance));

			float q = luminance < 0.5f ? luminance * (1 + saturation) : luminance + saturation - luminance * saturation;
			float p = 2 * luminance - q;

			return Color.FromArgb(
				ToByte(HueToChannel(p, q, hue + 1f / 3)),
				ToByte(HueToChannel(p, q, hue)),
				ToByte(HueToChannel(p, q, hue - 1f / 3)));
		}

		private static float HueToChannel(float p, float q, float t)
		{
			if (t < 0) t += 1;
			if (t > 1) t -= 1;
			if (t < 1f / 6) return p + (q - p) * 6 * t;
			if (t < 0.5f) return q;
			if (t < 2f / 3) return p + (q - p) * (2f / 3 - t) * 6;
			return p;
		}

		private static int ToByte(float value)
		{
			return (int)Math.Round(Math.Min(1f, Math.Max(0f, value)) * 255);
		}
	}
}
