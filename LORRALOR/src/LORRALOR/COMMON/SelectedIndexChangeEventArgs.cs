using System;
using System.Collections.Generic;

namespace LORRALOR.COMMON
{
	//選択アイテムが変わるイベント引数
	public class SelectedIndexChangeEventArgs : System.EventArgs
	{
		/// <summary>
		/// Selected item, -1 when none or when several are selected.
		/// </summary>
		public int SelectedIndex;

		/// <summary>
		/// Selected items when more than one is selected, otherwise empty.
		/// </summary>
		public List<int> MultiSelectedIndex;
	}
}
