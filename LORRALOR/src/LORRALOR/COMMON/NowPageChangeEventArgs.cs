/*
 * Event data carrying the changed current page value to handlers.
 */
using System;

namespace LORRALOR.COMMON
{
	//現在ページの値が変わるイベント引数
	public class NowPageChangeEventArgs : System.EventArgs
	{
		
		/// <summary>
		/// Plain public field, so it reads zero until a sender assigns it.
		/// </summary>
		public int NowPage;

	}

}
