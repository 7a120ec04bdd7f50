namespace Mamt
{
	/// <summary>
	/// 座標から住所検索結果格納クラスです。
	/// </summary>
	public class ResultCoord
	{
		private string m_ken;
		private string m_shi;
		private string m_shiYomi;
		private string m_oaza;
		private string m_oazaYomi;
		private string m_koaza;
		private string m_koazaYomi;
		private string m_code;

		/// <summary>
		/// 都道府県
		/// </summary>
		public string Ken
		{
			get { return m_ken; }
			set { m_ken = value; }
		}

		/// <summary>
		/// 市
		/// </summary>
		public string Shi
		{
			get { return m_shi; }
			set { m_shi = value; }
		}

		/// <summary>
		/// 市区町村読み
		/// </summary>
		public string ShiYomi
		{
			get { return m_shiYomi; }
			set { m_shiYomi = value; }
		}

		/// <summary>
		/// 大字
		/// </summary>
		public string Oaza
		{
			get { return m_oaza; }
			set { m_oaza = value; }
		}

		/// <summary>
		/// 大字読み
		/// </summary>
		public string OazaYomi
		{
			get { return m_oazaYomi; }
			set { m_oazaYomi = value; }
		}

		/// <summary>
		/// 小字
		/// </summary>
		public string Koaza
		{
			get { return m_koaza; }
			set { m_koaza = value; }
		}

		/// <summary>
		/// 小字読み
		/// </summary>
		public string KoazaYomi
		{
			get { return m_koazaYomi; }
			set { m_koazaYomi = value; }
		}

		/// <summary>
		/// 7桁標準行政コード
		/// </summary>
		public string Code
		{
			get { return m_code; }
			set { m_code = value; }
		}
	}
}
