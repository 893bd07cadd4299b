/*
 * Event data holding three file-name strings: one original and two divided names.
 */
namespace LORRALOR.COMMON
{
	using System;

	public class DividedEventArgs : EventArgs
	{
		public string OriginalFileName;
		public string DividedFileName1;
		public string DividedFileName2;
	}
}
