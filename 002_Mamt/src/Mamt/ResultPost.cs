namespace Mamt
{
	/// <summary>
	/// 郵便番号から住所検索結果格納クラスです。
	/// </summary>
	public class ResultPost
	{
		private string m_ken;
		private string m_shi;
		private string m_shiYomi;
		private string m_oaza;
		private string m_oazaYomi;
		private string m_koaza;
		private string m_koazaYomi;
		private string m_code;
		private double m_ptX;
		private double m_ptY;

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

		/// <summary>
		/// X座標(旧日本測地系の場合はミリ秒)
		/// </summary>
		public double X
		{
			get { return m_ptX; }
			set { m_ptX = value; }
		}

		/// <summary>
		/// Y座標(旧日本測地系の場合はミリ秒)
		/// </summary>
		public double Y
		{
			get { return m_ptY; }
			set { m_ptY = value; }
		}
	}
}
