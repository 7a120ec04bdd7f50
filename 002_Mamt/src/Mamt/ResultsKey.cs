/*
 * Carries address-search hits in an ArrayList plus an Abort flag. Both start in their empty state:
 * no items, and false.
 */
using System.Collections;

namespace Mamt
{
	/// <summary>
	/// 住所から座標検索結果配列格納クラスです。
	/// </summary>
	public class ResultsKey
	{
		/// <summary>
		/// Only the setter changes this flag, and it starts false.
		/// </summary>
		private bool m_abort = false;

		/// <summary>
		/// 中止したかを示す値
		/// </summary>
		public bool Abort
		{
			get
			{
				return m_abort;
			}
			set
			{
				m_abort = value;
			}
		}

		/// <summary> 
        /// 検索結果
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
