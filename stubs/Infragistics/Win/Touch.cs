// Stand-in: replaces the touch types of the outside library behind the namespace
// Infragistics.Win.Touch. There is no touch input here, so no touch provider ever calls in.
using System;

namespace Infragistics.Win.Touch
{
	public interface ITouchProvider
	{
	}

	/// <summary>A control whose sizes follow the touch metrics of a registered touch provider.</summary>
	public interface ISupportTouchMetrics
	{
		void OnTouchProviderRegistrationChanged(ITouchProvider touchProvider, int touchProviderListVersion);
		void OnTouchProviderStateChange(bool invalidate);
	}

	public class PressAndHoldGestureEventArgs : EventArgs
	{
		/// <summary>Whether the press-and-hold indicator is shown.</summary>
		public bool ShowIndicator { get; set; }
	}
}
