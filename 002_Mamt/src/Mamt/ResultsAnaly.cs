/*
 * Wraps the address-breakdown results in an ArrayList that starts empty, so Address is non-null
 * until a caller assigns null.
 */
using System.Collections;

namespace Mamt
{
	/// <summary>
	/// 住所分解結果配列格納クラスです。
	/// </summary>
	public class ResultsAnaly
	{
		/// <summary>
		/// 住所分解結果
		/// </summary>
		public System.Collections.ArrayList Address
		{
			get
			{
				return m_addressArray;
			}
			set
			{
				m_addressArray = value;
			}
		}

		private System.Collections.ArrayList m_addressArray =  new  System.Collections.ArrayList();

	}
}
