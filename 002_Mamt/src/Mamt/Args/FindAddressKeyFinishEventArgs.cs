/*
 * Wraps a ResultsKey (null when the search was cancelled) in DoWorkEventArgs for handlers of the
 * key-search finish event.
 */
using System.ComponentModel;

namespace Mamt.Args
{
	public class FindAddressKeyFinishEventArgs : DoWorkEventArgs
	{
		private ResultsKey obj;
		public ResultsKey KeyResults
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
		internal FindAddressKeyFinishEventArgs(object Argument, ResultsKey rObj)
			: base(Argument)
		{
			obj = rObj;
		}
	}
}
