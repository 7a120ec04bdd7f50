namespace Mamt.Args
{
	/// <summary>
	/// 座標から住所検索終了イベントの引数クラスです。
	/// </summary>
	public class FindAddressCoordFinishEventArgs : System.ComponentModel.DoWorkEventArgs
	{
		private Mamt.ResultsCoord obj;

		/// <summary>
		/// 座標から住所を検索結果
		/// </summary>
		public Mamt.ResultsCoord CoordResults
		{
			get
			{
				return obj;
			}
			set
			{
				obj = value;
			}
		}
	
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		/// <param name="Argument">イベントハンドラで使用する引数</param>
		/// <param name="rObj">結果データ</param>
		internal FindAddressCoordFinishEventArgs( object Argument, Mamt.ResultsCoord rObj ) : base( Argument )
		{
			this.obj = rObj;
		}
	}
}
