/*
 * One node of a tree-shaped result. It holds a name and its reading, a point, a 7-digit code, a
 * state flag, and ChildFlag, which tells whether the node has children that can be listed. All
 * properties are plain field accessors.
 */
namespace Mamt
{
	/// <summary>
	/// 木構造の検索結果格納クラスです。
	/// </summary>
	public class ResultList
	{
		private string m_name;
		private string m_yomi;
		private double m_ptX;
		private double m_ptY;
		private string m_code;
		/// <summary>
		/// Defaults to Kizon, the enum's zero value.
		/// </summary>
		private MamtEnum.ZyoutaiFlagEnum m_zyoutaiFlag;
		/// <summary>
		/// Defaults to false, so a node whose flag is never set reads as having no children.
		/// </summary>
		private bool m_childFlag;

		/// <summary>
		/// 名前
		/// </summary>
		public string Name
		{
			get
			{
				return m_name;
			}
			set
			{
				m_name = value;
			}
		}

		/// <summary>
		/// 読み
		/// </summary>
		public string Yomi
		{
			get
			{
				return m_yomi;
			}
			set
			{
				m_yomi = value;
			}
		}

		/// <summary>
		/// X座標(旧日本測地系属性の場合はミリ秒)
		/// </summary>
		public double X
		{
			get
			{
				return m_ptX;
			}
			set
			{
				m_ptX = value;
			}
		}

		/// <summary>
		/// Y座標（旧日本測地系属性の場合はミリ秒）
		/// </summary>
		public double Y
		{
			get
			{
				return m_ptY;
			}
			set
			{
				m_ptY = value;
			}
		}

		/// <summary>
		/// 7桁標準行政コード
		/// </summary>
		public string Code
		{
			get
			{
				return m_code;
			}
			set
			{
				m_code = value;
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
				m_zyoutaiFlag = value;
			}
		}

		/// <summary>
		/// 子ノードの有無
		/// </summary>
		public bool ChildFlag
		{
			get
			{
				return m_childFlag;
			}
			set
			{
				m_childFlag = value;
			}
		}

	}
}
