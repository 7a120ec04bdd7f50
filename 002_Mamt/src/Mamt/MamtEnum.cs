namespace Mamt
{
	/// <summary>
	/// Mamtで使っているEnumをまとめたクラス
	/// </summary>
	public class MamtEnum
	{
		/// <summary>
		/// 住所値キーのモード
		/// </summary>
		public enum AddressKeyModeEnum
		{
			/// <summary>
			/// 市レベルまで
			/// </summary>
			Shi = 0,

			/// <summary>
			/// 大字レベルまで
			/// </summary>
			Oaza = 1,

			/// <summary>
			/// 小字レベルまで
			/// </summary>
			Koaza = 2,

			/// <summary>
			/// 小番地レベルまで
			/// </summary>
			Oyaban = 3,

			/// <summary>
			/// 枝番レベルまで
			/// </summary>
			Koban = 4
		}

		/// <summary>
		/// 住所の優先順位
		/// </summary>
		public enum AddressPriorityEnum
		{
			/// <summary>
			/// 既存優先
			/// </summary>
			KizonYusen,

			/// <summary>
			/// 既存
			/// </summary>
			Kizon,

			/// <summary>
			/// 削除
			/// </summary>
			Sakuzyo
		}

		/// <summary>
		/// 住所検索の座標の種類
		/// </summary>
		public enum CoordFormatEnum
		{
			/// <summary>
			/// ミリ秒
			/// </summary>
			MilliSecond = 1,

			/// <summary>
			/// 百分の一秒
			/// </summary>
			HundredthSecond = 2,

			/// <summary>
			/// 秒
			/// </summary>
			Second = 3,

			/// <summary>
			/// ミリ度
			/// </summary>
			MilliDegree = 4,

			/// <summary>
			/// 百分の一度
			/// </summary>
			HundredthDegree = 5,

			/// <summary>
			/// 度
			/// </summary>
			Degree = 6,

			/// <summary>
			/// 度、分、秒
			/// </summary>
			DegMinSec = 7,

			/// <summary>
			/// 度、分、ミリ秒
			/// </summary>
			DegMinMillisec = 8
		}

		/// <summary>
		/// 座標の種類
		/// </summary>
		public enum CoordTypeEnum
		{
			/// <summary>
			/// 旧日本測地系
			/// </summary>
			TKY = 1,

			/// <summary>
			/// 世界測地系
			/// </summary>
			JGD = 2
		}

		/// <summary>
		/// 住所検索キーの値の種類
		/// </summary>
		public enum KeyTypeEnum
		{
			/// <summary>
			/// 漢字
			/// </summary>
			Kanji = 1,

			/// <summary>
			/// ひらがな（全角）
			/// </summary>
			Hiragana = 2,

			/// <summary>
			/// カタカナ（全角）
			/// </summary>
			Katakana = 3,

			/// <summary>
			/// カタカナ（半角）
			/// </summary>
			HankakuKatakana = 4
		}

		/// <summary>
		/// 言語　※現在日本語のデータのみ
		/// </summary>
		public enum LanguageEnum
		{
			/// <summary>
			/// 日本語
			/// </summary>
			JP = 1
		}

		/// <summary>
		/// リンクレベルのデータ定義を格納した列挙型です。
		/// </summary>
		public enum LinkLevelEnum
		{
			/// <summary>
			/// 県、都、街特データ
			/// </summary>
			Ken = 1,

			/// <summary>
			/// 市区町村、街特データ
			/// </summary>
			Shi = 2,

			/// <summary>
			/// 大字、字、地番界、街特データ
			/// </summary>
			Oaza = 3,

			/// <summary>
			/// 小字、丁目、街特データ
			/// </summary>
			Koaza = 4,

			/// <summary>
			/// 小番地推定データ、地番界、街特データ
			/// </summary>
			OyabanSuitei = 5,

			/// <summary>
			/// 小番地エリア、街特データ
			/// </summary>
			Oyaban = 6,

			/// <summary>
			/// 枝番推定データ、街特データ
			/// </summary>
			KobanSuitei = 7,

			/// <summary>
			/// 枝番エリアデータ、街特データ
			/// </summary>
			Koban = 8
		}

		/// <summary>
		/// 全角半角指定
		/// </summary>
		public enum NumberFormatEnum
		{
			/// <summary>
			/// 全角
			/// </summary>
			Zenkaku = 1,

			/// <summary>
			/// 半角
			/// </summary>
			Hankaku = 2
		}

		/// <summary>
		/// 大字補完
		/// </summary>
		public enum OazaHokanEnum
		{
			/// <summary>
			/// 無
			/// </summary>
			Off = 0,

			/// <summary>
			/// 有
			/// </summary>
			On = 1
		}

		/// <summary>
		/// Rem制御
		/// </summary>
		public enum RemFlagEnum
		{
			/// <summary>
			/// 有
			/// </summary>
			Enable = 0,

			/// <summary>
			/// 無
			/// </summary>
			Disable = 1
		}

		/// <summary>
		/// 推定データの利用
		/// </summary>
		public enum SuiteiEnum
		{
			/// <summary>
			/// 無
			/// </summary>
			Off = 0,

			/// <summary>
			/// 有
			/// </summary>
			On = 1
		}

		/// <summary>
		/// 丁目データの出力
		/// </summary>
		public enum TyoumeFormatEnum
		{
			/// <summary>
			/// あり
			/// </summary>
			On = 1,

			/// <summary>
			/// なし
			/// </summary>
			Off = 2
		}

		/// <summary>
		/// 読みデータ出力相当
		/// </summary>
		public enum YomiFormatEnum
		{
			/// <summary>
			/// ひらがな
			/// </summary>
			Hiragana = 1,

			/// <summary>
			/// カタカナ
			/// </summary>
			Katakana = 2,

			/// <summary>
			/// カタカナ（半角）
			/// </summary>
			HankakuKatakana = 3
		}

		/// <summary>
		/// 状態フラグ
		/// </summary>
		public enum ZyoutaiFlagEnum
		{
			/// <summary>
			/// 既存
			/// </summary>
			Kizon = 0,

			/// <summary>
			/// 新規
			/// </summary>
			Sinki = 1,

			/// <summary>
			/// 修正
			/// </summary>
			Syusei = 2,

			/// <summary>
			/// 削除
			/// </summary>
			Sakuzyo = 3
		}
	}
}
