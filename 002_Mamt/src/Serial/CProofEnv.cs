/*
 * Holds product, version, magic, option, license and free values and writes or reads them as a
 * binary record. Each 32-bit value is XORed with a fixed mask, and reading applies the same mask,
 * which restores the value. The writer emits the product bytes followed by a four-byte terminator,
 * while the reader takes exactly five product bytes and then skips four. A round trip therefore
 * matches only for a product that encodes to five bytes.
 */
using System;
using System.Text;
using System.IO;
using System.Security.Cryptography;

namespace Serial
{
	class CProofEnv
	{
		private string m_szProduct;
		private uint m_dwVersion;
		private uint m_dwMagic;
		private uint m_dwOption;
		private uint m_dwLicense;
		private bool m_bFree;
		public string Product
		{
			get { return m_szProduct; }
			set { m_szProduct = value; }
		}
		public uint Version
		{
			get { return m_dwVersion; }
			set { m_dwVersion = value; }
		}
		public uint Magic
		{
			get { return m_dwMagic; }
			set { m_dwMagic = value; }
		}
		public uint Option
		{
			get { return m_dwOption; }
			set { m_dwOption = value; }
		}
		public uint License
		{
			get { return m_dwLicense; }
			set { m_dwLicense = value; }
		}
		public bool Free
		{
			get { return m_bFree; }
			set { m_bFree = value; }
		}
		internal void SerializeWriter(BinaryWriter bw)
		{
			uint dwWork = 0;
			//製品名
			bw.Write(Encoding.Default.GetBytes(m_szProduct));
			//終了識別
			bw.Write((byte)('\r'));
			bw.Write((byte)('\n'));
			bw.Write((byte)(0x1A));
			bw.Write((byte)(0x00));
			//種類コードの反転
			dwWork = m_dwVersion;
			// XOR with all ones inverts every bit: version 1 is written as 0xFFFFFFFE, and the
			// reader inverts it back.
			dwWork ^= 0xFFFFFFFF;
			bw.Write(dwWork);
			//機能Magic
			dwWork = m_dwMagic;
			dwWork ^= 0xFEF01E18;
			bw.Write(dwWork);
			//option Mask
			dwWork = m_dwOption;
			dwWork ^= 0xFEF01E18;
			bw.Write(dwWork);
			//有効日数
			dwWork = m_dwLicense;
			dwWork ^= 0xFEF01E18;
			bw.Write(dwWork);
			//フリーフラグ
			if (m_bFree == true)
			{
				dwWork = 1;
			}
			else
			{
				dwWork = 0;
			}
			dwWork ^= 0xCB128C74;
			bw.Write(dwWork);
		}
		internal void SerializeReader(BinaryReader ar)
		{
			uint dwWork = 0;
			//開始識別
			m_szProduct = Encoding.Default.GetString(ar.ReadBytes(5));
			//種類コード
			ar.ReadBytes(4);
			// The four skipped bytes line up with the CR, LF, 0x1A and 0x00 terminator the writer
			// emits.
			m_dwVersion = ar.ReadUInt32();
			m_dwVersion ^= 0xFFFFFFFF;
			//機能Magic
			m_dwMagic = ar.ReadUInt32();
			m_dwMagic ^= 0xFEF01E18;
			//option Mask
			m_dwOption = ar.ReadUInt32();
			m_dwOption ^= 0xFEF01E18;
			//有効日数
			m_dwLicense = ar.ReadUInt32();
			m_dwLicense ^= 0xFEF01E18;
			//フリーフラグ
			dwWork = ar.ReadUInt32();
			dwWork ^= 0xCB128C74;
			// Any non-zero value after unmasking reads as free, though the writer only produces 1
			// or 0.
			if (dwWork != 0)
			{
				m_bFree = true;
			}
			else
			{
				m_bFree = false;
			}
			return;
		}
	}
}
