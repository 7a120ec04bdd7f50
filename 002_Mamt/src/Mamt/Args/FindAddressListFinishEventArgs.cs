/*
 * Carries the tree-search results to the finish handlers, beside the Argument kept by
 * DoWorkEventArgs; a handler may replace the results.
 */
using System.ComponentModel;

namespace Mamt.Args
{
	/// <summary>
	/// 木構造の検索終了イベントの引数クラスです。
	/// </summary>
	public class FindAddressListFinishEventArgs : DoWorkEventArgs
	{
		private ResultsList obj;
		public ResultsList ListResults
		{
			get
			{
				return obj;
			}
			set
			{
				obj = value;
			}
		}
		internal FindAddressListFinishEventArgs(object Argument, ResultsList rObj)
			: base(Argument)
		{
			obj = rObj;
		}
	}
}
