using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;

namespace Mamt
{
	/// <summary>
	/// 住所検索クラスです。Mamt.exe(このdllと同じフォルダ)を起動して検索し、終了をイベントで通知します。
	/// 終了イベントは Process.Exited のスレッドで発生します。検索は1つのインスタンスで同時に1つです。
	/// </summary>
	public class FindAddress : MamtBase
	{
		/// <summary>
		/// コンストラクタです。
		/// </summary>
		/// <param name="smdPath">辞書(SMD)のパス</param>
		public FindAddress(string smdPath) : base(smdPath, 0)
		{
		}

		/// <summary>
		/// 住所から座標を検索します。結果は FindAddressKeyFinish で返します。
		/// </summary>
		/// <param name="param">住所値パラメーター</param>
		public void FindAddressKey(ParamKey param)
		{
			_Certify();
			param.Write(m_inputFile, m_option);
			_Start(_Process_Exited_Key);
		}

		/// <summary>
		/// 住所から座標の検索を中止します。FindAddressKeyFinish の結果は null です。
		/// </summary>
		public void FindAddressKeyCancel()
		{
			if (m_proc != null) { m_proc.Exited -= _Process_Exited_Key; }
			_ProcessCancel_Key();
		}

		/// <summary>
		/// 座標から住所を検索します。結果は FindAddressCoordFinish で返します。
		/// </summary>
		/// <param name="param">座標入りパラメータ</param>
		public void FindAddressCoord(ParamCoord param)
		{
			_Certify();
			param.Write(m_inputFile, m_option);
			_Start(_Process_Exited_Coord);
		}

		/// <summary>
		/// 座標から住所の検索を中止します。FindAddressCoordFinish の結果は null です。
		/// </summary>
		public void FindAddressCoordCancel()
		{
			if (m_proc != null) { m_proc.Exited -= _Process_Exited_Coord; }
			_ProcessCancel_Coord();
		}

		// ライセンスの認証を行い、検索オプションを取得します
		private void _Certify()
		{
			Serial.RegMapple reg = new Serial.RegMapple();
			if (!reg.CertifyOnly())
			{
				throw new FindException.FindAddressException("ライセンスの認証ができません。");
			}
			m_option = reg.GetOption();
		}

		// Mamt.exe を 辞書パス 引数ファイル 結果ファイル 処理結果ファイル で起動します
		private void _Start(EventHandler exited)
		{
			Uri uri = new Uri(Assembly.GetExecutingAssembly().CodeBase);
			ProcessStartInfo psi = new ProcessStartInfo();
			psi.FileName = Path.Combine(Path.GetDirectoryName(uri.LocalPath), m_mamtExeName);
			psi.Arguments = string.Format("\"{0}\" \"{1}\" \"{2}\" \"{3}\"", m_smdPath, m_inputFile, m_outputFile, m_resultFile);
			psi.UseShellExecute = false;
			psi.CreateNoWindow = true;
			m_proc = new Process();
			m_proc.StartInfo = psi;
			m_proc.EnableRaisingEvents = true;
			m_proc.Exited += exited;
			try
			{
				m_proc.Start();
			}
			catch (Exception)
			{
				_DisposeProcess();
				throw new FindException.FindAddressException(m_mamtExeName + " を起動できません。");
			}
		}
	}
}
