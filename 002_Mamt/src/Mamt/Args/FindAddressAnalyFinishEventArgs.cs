/*
 * Carries the address-analysis results to the finish handlers, beside the Argument kept by
 * DoWorkEventArgs; a handler may replace the results.
 */
using System.ComponentModel;

namespace Mamt.Args
{
	/// <summary>
	/// 住所分解終了イベントの引数クラスです。
	/// </summary>
	public class FindAddressAnalyFinishEventArgs : DoWorkEventArgs
	{
		private ResultsAnaly obj;
		public ResultsAnaly AnalyResults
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
		internal FindAddressAnalyFinishEventArgs(object Argument, ResultsAnaly rObj)
			: base(Argument)
		{
			obj = rObj;
		}
	}
}
