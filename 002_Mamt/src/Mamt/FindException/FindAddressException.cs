using System;

namespace Mamt.FindException
{
	/// <summary>
	/// 住所検索の例外クラスです。
	/// </summary>
	public class FindAddressException : Exception
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		/// <param name="message">メッセージ</param>
		public FindAddressException(string message) : base(message)
		{
		}
	}
}
