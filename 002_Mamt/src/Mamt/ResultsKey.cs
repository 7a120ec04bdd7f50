using System.Collections;

namespace Mamt
{
	/// <summary>
	/// 住所から座標検索結果配列格納クラスです。
	/// </summary>
	public class ResultsKey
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
