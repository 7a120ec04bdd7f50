/*
 * Holds postal-code search results in an untyped ArrayList that starts empty, not null; readers
 * must cast each item.
 */
using System.Collections;

namespace Mamt
{
	/// <summary>
	/// 郵便番号から住所検索結果配列格納クラスです。
	/// </summary>
	public class ResultsPost
	{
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
