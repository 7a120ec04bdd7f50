/*
 * Carries the postal-code search results to the finish handlers, beside the Argument kept by
 * DoWorkEventArgs; a handler may replace the results.
 */
using System.ComponentModel;

namespace Mamt.Args
{
	/// <summary>
	/// 郵便番号から住所検索終了イベントの引数クラスです。
	/// </summary>
	public class FindAddressPostFinishEventArgs : DoWorkEventArgs
	{
		private ResultsPost obj;
		public ResultsPost PostResults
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
		internal FindAddressPostFinishEventArgs(object Argument, ResultsPost rObj)
			: base(Argument)
		{
			obj = rObj;
		}
	}
}
