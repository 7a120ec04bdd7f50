namespace Mamt
{
	/// <summary>
	/// 住所分解結果格納クラスです。
	/// </summary>
	public class ResultAnaly
	{
		//地方H14改正で利用しないデータも入っている
		private string m_ken;//都道府県名漢字
		private string m_shi;//市区町村漢字
		private string m_shiYomi;//市区町村用漢字
		private string m_oaza;//大字名
		private string m_oazaYomi;//大字読み
		private string m_koaza;//小字名
		private string m_koazaYomi;//小字読み
		private string m_oyaban;//小番地
		private string m_koban;//枝番
		private double m_ptX;//X座標
		private double m_ptY;//Y座標
		private string m_code;//７桁標準地域コード

		private MamtEnum.ZyoutaiFlagEnum m_zyoutaiFlag;//状態フラグ
		private MamtEnum.LinkLevelEnum m_linkLevel;//リンクレベル
		private MamtEnum.RemFlagEnum m_remFlag;//REMフラグ
		private string m_rem;//rem
		private string m_zipCode;//郵便番号

		/// <summary>
		/// 都道府県名
		/// </summary>
		public string Ken
		{
			get
			{
				return m_ken;
			}
			set
			{
				this.m_ken = value;
			}
		}
				
		/// <summary>
		/// 市名
		/// </summary>
		public string Shi
		{
			get
			{
				return m_shi;
			}
			set
			{
				this.m_shi = value;
			}
		}

		/// <summary>
		/// 市区町村用漢字
		/// </summary>
		public string ShiYomi
		{
			get
			{
				return m_shiYomi;
			}
			set
			{
				this.m_shiYomi = value;
			}
		}

		/// <summary>
		/// 大字名
		/// </summary>
		public string Oaza
		{
			get
			{
				return m_oaza;
			}
			set
			{
				this.m_oaza = value;
			}
		}

		/// <summary>
		/// 大字読み
		/// </summary>
		public string OazaYomi
		{
			get
			{
				return m_oazaYomi;
			}
			set
			{
				this.m_oazaYomi = value;
			}
		}

		/// <summary> 
        /// 小字名    
		/// </summary>
		public string Koaza
		{
			get
			{
				return m_koaza;
			}
			set
			{
				this.m_koaza = value;
			}
		}

		/// <summary>
		/// 小字読み
		/// </summary>
		public string KoazaYomi
		{
			get
			{
				return m_koazaYomi;
			}
			set
			{
				this.m_koazaYomi = value;
			}
		}

		/// <summary>
		/// 小番地
		/// </summary>
		public string Oyaban
		{
			get
			{
				return m_oyaban;
			}
			set
			{
				this.m_oyaban = value;
			}
		}
		/// <summary>
		/// 枝番
		/// </summary>
		public string Koban
		{
			get
			{
				return m_koban;
			}
			set
			{
				this.m_koban = value;
			}
		}

		/// <summary>
		/// X座標(旧日本測地系単位はミリ秒）
		/// </summary>
		public double X
		{
			get
			{
				return m_ptX;
			}
			set
			{
				this.m_ptX = value;
			}
		}

		/// <summary>
		/// Y座標(旧日本測地系単位はミリ秒）
		/// </summary>
		public double Y
		{
			get
			{
				return m_ptY;
			}
			set
			{
				this.m_ptY = value;
			}
		}

		/// <summary>
		/// 7桁標準地域コード
		/// </summary>
		public string Code
		{
			get
			{
				return m_code;
			}
			set
			{
				this.m_code = value;
			}
		}

		/// <summary>
		/// 状態フラグ
		/// </summary>
		public MamtEnum.ZyoutaiFlagEnum ZyoutaiFlag
		{
			get
			{
				return m_zyoutaiFlag;
			}
			set
			{
				this.m_zyoutaiFlag = value;
			}
		}

		/// <summary>
		/// リンクレベル
		/// </summary>
		public MamtEnum.LinkLevelEnum LinkLevel
		{
			get
			{
				return m_linkLevel;
			}
			set
			{
				this.m_linkLevel = value;
			}
		}

		/// <summary>
		/// REMフラグ
		/// </summary>
		public MamtEnum.RemFlagEnum RemFlag
		{
			get
			{
				return m_remFlag;
			}
			set
			{
				this.m_remFlag = value;
			}
		}

		/// <summary>
		/// 付属データ
		/// </summary>
		public string Rem
		{
			get
			{
				return m_rem;
			}
			set
			{
				this.m_rem = value;
			}
		}
		
		/// <summary>
		/// 郵便番号
		/// </summary>
		public string ZipCode
		{
			get
			{
				return m_zipCode;
			}
			set
			{
				this.m_zipCode = value;
			}
		}
	}
}
